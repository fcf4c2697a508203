''' <summary>
''' Defines the fixed name strings for project data and metadata, grouped by section: project
''' inputs, vents, lava, PDC, tephra, wind, accumulative models, metadata and author details. Each
''' value repeats its identifier, and all values are distinct. Because they are constants, callers
''' compile the text in, so changing a value means rebuilding them, and data saved under the old
''' text will no longer match.
''' </summary>
Public Class XMLNodes

    'Proyecto
    Public Const Data As String = "Data"
    ''' <summary>
    ''' Project inputs: topography grid, analysis type, a Magnitudes group with each magnitude's
    ''' name and units, and VEI or production rates.
    ''' </summary>
    Public Const TopoGrid As String = "TopoGrid"
    Public Const AnalysisType As String = "AnalysisType"
    Public Const Magnitudes As String = "Magnitudes"
    Public Const Mag As String = "Mag"
    Public Const MagName As String = "MagName"
    Public Const MagUnits As String = "MagUnits"
    Public Const VEIRates As String = "VEIRates"
    Public Const ProdRate As String = "ProdRate"
    Public Const Rate As String = "Rate"

    ''' <summary>
    ''' Vent names: the vent type with SingleVent and MultipleVents alongside it, a vent count and
    ''' each vent.
    ''' </summary>
    Public Const Vents As String = "Vents"
    Public Const VentType As String = "VentType"
    Public Const SingleVent As String = "SingleVent"
    Public Const MultipleVents As String = "MultipleVents"
    Public Const NVents As String = "NVents"
    Public Const Vent As String = "Vent"

    Public Const SuscepGrid As String = "SuscepGrid"

    ''' <summary>
    ''' Lava settings, plus simulation names for lava, PDC and tephra placed in this group.
    ''' </summary>
    Public Const Lava As String = "Lava"
    Public Const DetTopDistance As String = "DetTopDistance"
    Public Const HeightCorrection As String = "HeightCorrection"
    Public Const IntensityTable As String = "IntensityTable"
    Public Const IntPDF As String = "IntPDF"
    Public Const LavaSimulations As String = "LavaSimulations"
    Public Const DetLavaSimulations As String = "DetLavaSimulations"
    Public Const PDCSimulations As String = "PDCSimulations"
    Public Const TephraSimulations As String = "TephraSimulations"

    ''' <summary>
    ''' PDC settings such as apex height, cone angle and an access check.
    ''' </summary>
    Public Const PDC As String = "PDC"
    Public Const DetApexHeight As String = "DetApexHeight"
    Public Const ConeAngle As String = "ConeAngle"
    Public Const VerifyAccess As String = "VerifyAccess"

    Public Const Density As String = "Density"

    ''' <summary>
    ''' Tephra settings; short names such as Nz, Ke, A, mf, sf, SX and SY must be matched exactly as
    ''' written, including case.
    ''' </summary>
    Public Const Tephra As String = "Tephra"
    Public Const DetColumnHeight As String = "DetColumnHeight"
    Public Const Nz As String = "Nz"
    Public Const Ke As String = "Ke"
    Public Const A As String = "A"
    Public Const Volume As String = "Volume"
    Public Const mf As String = "mf"
    Public Const sf As String = "sf"
    Public Const SX As String = "SX"
    Public Const SY As String = "SY"



    ''' <summary>
    ''' Wind names: wind type, a fixed wind table, and a definition with direction count,
    ''' directions, heights and fields.
    ''' </summary>
    Public Const WindType As String = "WindType"
    Public Const FixedWindTable As String = "FixedWindTable"
    Public Const FixedWind As String = "FixedWind"
    Public Const UnFixedWindDef As String = "UnFixedWindDef"
    Public Const NDir As String = "NDir"
    Public Const Directions As String = "Directions"
    Public Const Dir As String = "Dir"
    Public Const Def As String = "Def"
    Public Const Heights As String = "Heights"
    Public Const Height As String = "Height"
    Public Const Field As String = "Field"
    Public Const WF As String = "WF"

    ' Modelo Acumulativo
    Public Const LavaAME As String = "LavaAME"
    ''' <summary>
    ''' One accumulative-model name per hazard, matching the lava, PDC and tephra groups above.
    ''' </summary>
    Public Const PDCAME As String = "PDCAME"
    Public Const TephraAME As String = "TephraAME"

    'METADATOS
    Public Const Metadata As String = "Metadata"
    ''' <summary>
    ''' Project identity and usage terms, then a Volcano group with name, country, location, last
    ''' activity, activity and structure types, eruptive style, maximum VEI and description.
    ''' </summary>
    Public Const Project As String = "Project"
    Public Const ProjectTitle As String = "ProjectTitle"
    Public Const CreationDate As String = "CreationDate"
    Public Const ProjectVersion As String = "ProjectVersion"
    Public Const Abstract As String = "Abstract"
    Public Const Keywords As String = "Keywords"
    Public Const AccessConstrains As String = "AccessConstrains"
    Public Const UseConstrains As String = "UseConstrains"
    Public Const Volcano As String = "Volcano"
    Public Const VolcanoName As String = "VolcanoName"
    Public Const VolcanoCountry As String = "VolcanoCountry"
    Public Const Location As String = "Location"
    Public Const LastActivityDate As String = "LastActivityDate"
    Public Const ActivityType As String = "ActivityType"
    Public Const StructureType As String = "StructureType"
    Public Const EruptiveStyle As String = "EruptiveStyle"
    Public Const MaxVEI As String = "MaxVEI"
    Public Const Description As String = "Description"

    ''' <summary>
    ''' Author contact names, including spellings such as Adress that must stay exactly as written
    ''' to match stored data.
    ''' </summary>
    Public Const Author As String = "Author"
    Public Const IndividualName As String = "IndividualName"
    Public Const Organization As String = "Organization"
    Public Const Position As String = "Position"
    Public Const Phone As String = "Phone"
    Public Const Fax As String = "Fax"
    Public Const Adress As String = "Adress"
    Public Const City As String = "City"
    Public Const AdminArea As String = "AdminArea"
    Public Const ZipCode As String = "ZipCode"
    Public Const IndividualCountry As String = "IndividualCountry"
    Public Const Email As String = "Email"
    Public Const Distribution As String = "Distribution"
    Public Const Url As String = "Url"

    Public Const VHASTVersion As String = "VHASTVersion"
End Class
