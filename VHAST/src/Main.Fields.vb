Imports Crisis.Geometry
Imports Crisis.Graph2.Colormaps
Imports WELTEZO.HazardGrid.HazardGridFunctions
Imports SELDATIX

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Public Metadata As New Metadata
    Friend WithEvents SELDATIXView1 As New SELDATIXView
    Public addMultipleVent As Boolean = False           'Bandera para indicar que se ha habilitado la adición de múltiples vents
    Public addSingleVent As Boolean = False             'Bandera para indicar que se ha habilitado la adición de UN SOLO vent

    Private HasAnalysisType As Boolean = False

    Dim outAme As New WELTEZO.HazardGrid.AMENormal
    ''' <summary>
    ''' An upper bound of 2 gives three elements, indices 0 to 2.
    ''' </summary>
    Public outAmeName(2) As String
    Public cancelled As Boolean = False
    Public Done As Boolean = False
    Private CalcLava As Boolean = False
    Private CalcPiro As Boolean = False
    Private CalcCeniza As Boolean = False
    Private ShowWarningProb As Boolean = True

    Public helpindex As Integer = 1

    Dim treeCondition As Integer = -1

    Private _CompactView As Boolean = False

    ''' <summary>
    ''' Variables que controlan el color de los menúes
    ''' </summary>
    ''' <remarks></remarks>
    Private colorFondoSeleccionado As Color = Color.LightGray
    Private colorFondoNoSeleccionado As Color = Color.White
    Private colorLetraSeleccionado As Color = Color.Black
    Private colorLetraNoSeleccionado As Color = Color.Black

    ''' <summary>
    ''' The resource text is read once, when the form is created.
    ''' </summary>
    Private SELECCIONE As String = My.Resources.Seleccione

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form release its handle and controls even if disposing
        ' the components throws.
        Try
            ' Components are disposed only on an explicit Dispose call, not from the finalizer
            ' path where disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
