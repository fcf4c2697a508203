' Declares the fields of the application's main window form, which is split across partial class
' files. It holds the menu and toolbar controls, references to the panel objects the window hosts,
' and state shared by every method of the class. That state includes the evaluator, the output
' grids and their names, a calculation flag array, temporary layer and grid objects, and the
' current project path.
Imports SELDATIX
Imports ZedGraph
Imports WELTEZO.SiteEffects
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports System.Xml.Serialization
Imports System.Threading.Thread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets any method with a matching Handles clause receive
    ''' their events. Assigning a new control to one of these fields moves those handlers from the
    ''' old control to the new one.
    ''' </summary>
    Friend WithEvents EspañolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBoxFreq As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ModoDeVisualizaciónNormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeshacerAcciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RepetirAcciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MedirDistanciaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComprimirProyectoAZIPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargarTopografíaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProyectosRecientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdministradorDeProyectosRecientesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmenazaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualizarMapaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonCopyMap As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportarMapasDeAmenazaUniformeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerMetadatosDeArchivoAMEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpcionesDeAmenazaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SoporteTécnicoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ModoDeEjecuciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CompactoToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' The Public panels can be reached by code outside this form, while the Private ones below can
    ''' only be used within Main. Each field is Nothing until a panel object is assigned.
    ''' </summary>
    Public panelVolcanes As PanelVolcanes
    Public panelTopografia As PanelTopografia

    Private panelTasaVei As PanelTasaVEI
    Private panelUnicaVentosa As PanelUnicaVentosa
    Private panelMultiplesVentosas As PanelMultiplesVentosas
    Private panelGrillaSusceptibilidad As PanelGrillaParcial
    Public panelFlujosLava As PanelFlujosLava
    Public panelFlujosPiro As PanelFlujosPiro
    Public panelCenizas As PanelCenizas
    Private panelExportSurfer As ExportSurfer
    Private DialogHazardMaps As DialogHazardMap

    ''' <summary>
    ''' Visual Basic ignores case, so this field and the WELTEZO namespace are the same identifier.
    ''' Inside this class an expression that begins with WELTEZO binds to this field rather than the
    ''' namespace. Write Global.WELTEZO when the namespace is meant.
    ''' </summary>
    Public weltezo As Evaluador

    'Variables para controlar el ingreso de datos


    'Variables Globales
    Private outGRD() As WELTEZO.FileTypes.ModGRN
    ''' <summary>
    ''' Unlike the outGRD array above, this List grows through Add and needs no ReDim. Both fields
    ''' stay Nothing until they are assigned, so they must be created before use.
    ''' </summary>
    Public outGRDName As List(Of String)

    ''' <summary>
    ''' This is a Boolean array that stays Nothing until it is allocated, so indexing it before
    ''' allocation throws NullReferenceException.
    ''' </summary>
    Private CalcConfig As Boolean()

    ''' <summary>
    ''' These temporary layer and grid references also default to Nothing, so code that reads them
    ''' must check for that first.
    ''' </summary>
    Private CapTmp As SELDATIXView.Capa
    Private GriTmpEsc As SELDATIXView.Grilla


    ''' <summary>
    ''' _currentProject is Nothing until a project path is set, and _projectIsXml defaults to False.
    ''' </summary>
    Private _currentProject As String
    Private _projectIsXml As Boolean

    ''' <summary>
    ''' A Public Const is compiled into every place that uses it, so changing its value means
    ''' rebuilding any other assembly that reads it.
    ''' </summary>
    Public Const AnchoPaneles As Integer = 340

End Class
