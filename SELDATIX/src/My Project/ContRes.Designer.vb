Namespace My.Resources

    ''' <summary>Mensajes de la vista (ContRes.resx).</summary>
    Friend Module ContRes
        Private rm As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If rm Is Nothing Then rm = New Global.System.Resources.ResourceManager("SELDATIX.ContRes", GetType(ContRes).Assembly)
                Return rm
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt1 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt1")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt3 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt3")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt4 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt4")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt5 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt5")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt6 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt6")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt7 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt7")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt8 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt8")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt9 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt9")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt10 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt10")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt11 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt11")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt12 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt12")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt13 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt13")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt14 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt14")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt15 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt15")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt16 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt16")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt17 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt17")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt18 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt18")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt19 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt19")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt21 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt21")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt22 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt22")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt23 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt23")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt24 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt24")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt25 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt25")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt26 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt26")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt27 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt27")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt28 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt28")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt29 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt29")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt30 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt30")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt31 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt31")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt32 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt32")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt33 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt33")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt34 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt34")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt35 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt35")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt36 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt36")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt37 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt37")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt38 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt38")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt39 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt39")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt40 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt40")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt41 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt41")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt42 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt42")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt43 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt43")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt44 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt44")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt45 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt45")
            End Get
        End Property

        Friend ReadOnly Property ContSELDATIXTxt46 As String
            Get
                Return ResourceManager.GetString("ContSELDATIXTxt46")
            End Get
        End Property
    End Module

End Namespace
