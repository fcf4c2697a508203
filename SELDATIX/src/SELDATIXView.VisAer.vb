' Aerial overview map for the main view. Clicking or dragging on the overview with the left button
' re-centres the main view: a drag moves it, a rectangle zooms it, or a click zooms to a small box
' around a point. Pixel positions are turned into geographic coordinates with EscAer, Orx, Ory and
' AltGraf, then passed to CentrarVentana. The Herramienta setter chooses the command and its
' cursor, and VentVal is set after each re-centring. Resizing rebuilds the overview bitmap and its
' Graphics before CrearVisAerea redraws.
Imports System.ComponentModel
Imports System.Security.Permissions
Imports WELTEZO.FileTypes
Imports Microsoft.Win32
Imports Crisis.Geometry

Partial Public Class SELDATIXView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class VisAer

#Region "Miembros"
        ''' <summary>
        ''' Ninguno (-1) makes the mouse-up handler only clear the drag start and restore the arrow
        ''' cursor.
        ''' </summary>
        Public Enum ComandosAerea
            Ninguno = -1
            ZoomVentana = 1
            MoverVenta = 6
            PuntoVisual = 8
        End Enum

#End Region

#Region "Eventos Mouse Záfiro"
        ' Control del evento click del mouse en el control gráfico del mapa

        Private Sub ControlGraf_MouseUp(ByVal sender As Object, ByVal Mouse As MouseEventArgs) Handles ControlGraf.MouseUp
            Dim Oxx, OxT, Oyy, OyT As Double


            Select Case ComAer
                Case ComandosAerea.MoverVenta
                    If Mouse.Button = Windows.Forms.MouseButtons.Left Then
                        ControlGraf.Cursor = MovVen
                        ' PosIniX and PosIniY are -1 when no drag started, so a release without a
                        ' recorded press does not move the view.
                        If Mouse.Button = Windows.Forms.MouseButtons.Left And PosIniX >= 0 And PosIniY >= 0 Then
                            Oxx = Dib2GeoX(0)
                            OxT = Dib2GeoX(AnchoGraf)
                            Oyy = Dib2GeoY(AltoGraf)
                            OyT = Dib2GeoY(0)

                            ' The main view's extent comes from its own corners and is then
                            ' shifted by the drag length. That length is scaled to map units by
                            ' the aerial scale: X is subtracted and Y is added because screen Y
                            ' grows downward.
                            Oxx = Oxx - (AerDib2GeoX(PosIniX) - AerDib2GeoX(Mouse.X))
                            OxT = OxT - (AerDib2GeoX(PosIniX) - AerDib2GeoX(Mouse.X))
                            Oyy = Oyy + (AerDib2GeoX(PosIniY) - AerDib2GeoX(Mouse.Y))
                            OyT = OyT + (AerDib2GeoX(PosIniY) - AerDib2GeoX(Mouse.Y))
                            CentrarVentana(Oxx, Oyy, Math.Abs(OxT - Oxx), Math.Abs(OyT - Oyy))
                            VentVal = True
                        End If
                        ' Clearing the start point after each release means the next drag must
                        ' record a new press.
                        PosIniX = -1
                        PosIniY = -1
                    End If
                Case ComandosAerea.ZoomVentana
                    If Mouse.Button = Windows.Forms.MouseButtons.Left Then
                        ' A drag with zero width or height would give a degenerate window, so it
                        ' is ignored.
                        If PosIniX = Mouse.X Or PosIniY = Mouse.Y Then Exit Sub
                        ' The corners are sorted so Oxx/Oyy are the minimum and OxT/OyT the
                        ' maximum whatever the drag direction. The larger pixel Y maps to the
                        ' lower geographic Y.
                        If PosIniX > Mouse.X Then
                            Oxx = AerDib2GeoX(Mouse.X)
                        Else
                            Oxx = AerDib2GeoX(PosIniX)
                        End If
                        If PosIniX > Mouse.X Then
                            OxT = AerDib2GeoX(PosIniX)
                        Else
                            OxT = AerDib2GeoX(Mouse.X)
                        End If
                        If PosIniY > Mouse.Y Then
                            OyT = AerDib2GeoY(Mouse.Y)
                        Else
                            OyT = AerDib2GeoY(PosIniY)
                        End If
                        If PosIniY > Mouse.Y Then
                            Oyy = AerDib2GeoY(PosIniY)
                        Else
                            Oyy = AerDib2GeoY(Mouse.Y)
                        End If
                        CentrarVentana(Oxx, Oyy, Math.Abs(OxT - Oxx), Math.Abs(OyT - Oyy))
                        VentVal = True
                        PosIniX = -1
                        PosIniY = -1
                    End If

                Case ComandosAerea.PuntoVisual
                    If Mouse.Button = Windows.Forms.MouseButtons.Left Then
                        ' The clicked point becomes a square of half-side 0.0009 in map units, so
                        ' width and height are both 0.0018.
                        Oxx = AerDib2GeoX(Mouse.X) - 0.0009
                        OxT = AerDib2GeoX(Mouse.X) + 0.0009
                        Oyy = AerDib2GeoY(Mouse.Y) - 0.0009
                        OyT = AerDib2GeoY(Mouse.Y) + 0.0009
                        CentrarVentana(Oxx, Oyy, Math.Abs(OxT - Oxx), Math.Abs(OyT - Oyy))
                        VentVal = True
                    End If
                Case ComandosAerea.Ninguno
                    PosIniX = -1
                    PosIniY = -1
                    ControlGraf.Cursor = Cursors.Arrow
            End Select
        End Sub

        Private Sub ControlGraf_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles ControlGraf.Resize

            ' Ten pixels of the client height are kept out of the drawing height AltGraf, but the
            ' bitmap still covers the full client height (AltGraf + 10).
            AltGraf = ControlGraf.ClientSize.Height - 10
            AncGraf = ControlGraf.ClientSize.Width

            If AltGraf > 0 And AncGraf > 0 Then
                ' The old image is held so it can be disposed only after the new bitmap has
                ' replaced it on the control.
                Dim ImgAnt As Image = ControlGraf.Image
                ControlGraf.Image = New Bitmap(AncGraf, AltGraf + 10, Imaging.PixelFormat.Format24bppRgb)
                If Not IsNothing(GrafAereo) Then GrafAereo.Dispose()
                If Not IsNothing(ImgAnt) Then ImgAnt.Dispose()
                GrafAereo = Graphics.FromImage(ControlGraf.Image)
                GrafAereo.Clear(ControlGraf.BackColor)
            End If
            ' Called even when the size is zero or negative, in which case the previous bitmap and
            ' Graphics stay in use.
            CrearVisAerea()
        End Sub

#End Region

#Region "Funciones de conversión de unidades"

        '*********************************************************************************
        '************Funciones de conversion de pixeles del visor aereo a Coordenadas Geo
        '*********************************************************************************

        Private Function AerDib2GeoX(ByVal CoordX As Single) As Double
            ' Scales by EscAer and adds the origin. With EscAer 2 and Orx 100, pixel 50 maps to
            ' 125.
            Return (CoordX / EscAer) + Orx
        End Function

        Private Function AerDib2GeoY(ByVal CoordY As Single) As Double
            ' Flips Y from the bottom of the drawing area. With AltGraf 200, EscAer 2 and Ory 0,
            ' pixel 50 maps to 75.
            Return ((AltGraf - CoordY) / EscAer) + Ory
        End Function

        Private Function AerGeo2DibX(ByVal CoordX As Double) As Double
            ' Inverse of AerDib2GeoX: with Orx 100 and EscAer 2, 125 maps back to pixel 50.
            Return ((CoordX - Orx) * EscAer)
        End Function

        Private Function AerGeo2DibY(ByVal CoordY As Double) As Double
            Return AltGraf - ((CoordY - Ory) * EscAer)
        End Function
#End Region

#Region "Propiedades"
        '*********************************************************************************
        '************Propiedades 
        '*********************************************************************************

        <Browsable(False), SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt31"), SRDescriptionAttribute("ProGriTxt32")> _
        Public Property Herramienta() As ComandosAerea
            Get
                Return ComAer
            End Get
            Set(ByVal Valor As ComandosAerea)
                ' Each tool change clears the base point and VentVal, so no earlier gesture
                ' carries over.
                XBase = -1
                YBase = -1
                VentVal = False
                ' A value outside the four cases leaves ComAer and the cursor unchanged.
                Select Case Valor
                    Case ComandosAerea.MoverVenta
                        ControlGraf.Cursor = MovVen
                        ComAer = Valor
                    Case ComandosAerea.ZoomVentana
                        ControlGraf.Cursor = Cursors.Cross
                        ComAer = Valor
                    Case ComandosAerea.PuntoVisual
                        ControlGraf.Cursor = Cursors.Hand
                        ComAer = Valor
                    Case ComandosAerea.Ninguno
                        ControlGraf.Cursor = Cursors.Arrow
                        ComAer = Valor
                End Select

            End Set
        End Property


#End Region

    End Class

End Class
