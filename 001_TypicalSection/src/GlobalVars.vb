Imports System.Xml
Imports Bentley.Interop.MicroStationDGN

Module GlobalVars

    Public gRootPath As String


    '////////////////////////////////////////////////////////////////////
    ' Global variables and constants
    '////////////////////////////////////////////////////////////////////

    ' Store user settings
    Public gConfig As New UserSettings
    Public gGraphicGroup As Integer
    Public gUseDimensions As Boolean


    Public medType As String
    Public unitsym As String
    Public pvmtsym As String
    Public pvmt As String
    'the following are curb variables
    Public ltCurbType As String
    Public medCurbType As String
    Public rtCurbType As String


    Public t4 As Double, t3 As Double, t2 As Double, t1 As Double
    Public a1 As Double, s1 As Double
    Public bSafetyEdge As Boolean
    ' Not sure where the variable w1b24.0 fits.

    '/////////////////////////////////////////////////////////////////////
    ' Section dimension variables
    '/////////////////////////////////////////////////////////////////////
    Public swslope, swthick, leaoff As Double
    Public wcm, wsl, wcl, wlm, wrm, wcr, wsr, le, re As Double
    Public wli, wls, wlo, wri, wrs, wro, wlis, wris, lb, rb As Double
    Public wzo, zso, wzm, zsm As Double

    'the following are other user variables

    Public vertFactor As Double
    Public textHeight As Double
    Public crossSection As Double
    Public scaleFactor As Double
    Public topDim As Double
    Public botDim As Double
    Public midDim As Double
    Public crbDim As Double
    Public medDim As Double
    Public exdimline As Double
    Public xth As Double
    Public hatchscale As Double
    Public l_vert As Double
    Public l_dist As Double

    Public unitprec As Integer

    Public bLeftOpp As Boolean
    Public bRightOpp As Boolean

    Public levelMessage As Boolean
    Public levelName As String
End Module
'/////////////////////////////////////////////////////////////////////////////
' This class and sub are used to store/retrieved user settings via 
' a configuration file
'/////////////////////////////////////////////////////////////////////////////
Public Class UserSettings
    ' We embed a list of "Fields", one for
    ' each setting we want to store.

    'start of dialogData

    ' Fields to keep track of settings in the UserSettings window
    ' Design Layer order, defaults are values installed in the design library (DGNLib)
    '   These are the layers displayed on the filters and used to place graphics
    Public LN_FINISHED_GRADE As String = "DES_Mesh-Top"
    Public LN_FINISHED_CURB As String = "MOD_TempComp-Curb"
    Public DRAFT_TEXT As String = "DRAFT_Text-Dims"
    Public DRAFT_LC_CENTER As String = "ALG_Primary-Horiz Alignment"
    Public DES_SURFACE_1 As String = "DRAFT_Miscellaneous-Red"
    Public DES_SURFACE_2 As String = "MOD_TempComp-Base - Aggregate"
    Public DES_SURFACE_3 As String = "MOD_TempComp-Base - Subbase"
    Public DES_EXISTING_GROUND As String = "TOPO_TERRAIN-Element"
    Public TOPSOIL_RIGHT_CELL As String = "MISC_Topsoil - Right"
    Public TOPSOIL_LEFT_CELL As String = "MISC_Topsoil - Left"
    Public DRAFT_TEXT_3 As String = "DRAFT_Text-Notes"
    Public LEVEL_ASPHALT As String = "MOD_TempComp-Pavement - Asphalt"
    Public LEVEL_CONCRETE As String = "MOD_TempComp-Pavement - Concrete"

    'end of DialogData

    Public DRAFT_TEXT_STYLE As String = "BRINODEX_Medium-Left Center"
    ''' <summary>
    ''' These, like every public field, are saved and loaded by field name, so renaming a field
    ''' loses its stored value and adding one makes it persist automatically.
    ''' </summary>
    Public DIMENSION_STYLE As String = "BRINODEX 2 (2 Decimals)"

    ''' <summary>
    ''' Pipe-delimited list read by GroupMenuState, in the form "|A|B|". A group matches only with a
    ''' pipe on each side of it.
    ''' </summary>
    Public GroupStr As String = ""

    ''' <summary>
    ''' Empty means the default file name (entry assembly name plus .config.xml). Otherwise this
    ''' file name is used in the same folder. Load never restores it because the field is private.
    ''' </summary>
    Private configFileOverride As String = ""


#Region "Load and Save the Settings File"

    ' A public sub to load settings from the config file.
    Public Sub Load()
        ' A missing file leaves every field at its declared default.
        Dim settingsFile As String = GetConfigFile()
        If Not System.IO.File.Exists(settingsFile) Then Return
        Dim configXmlDocument As New XmlDocument
        ' With no resolver, a DTD or external entity named in the file is not fetched while
        ' parsing.
        configXmlDocument.XmlResolver = Nothing
        configXmlDocument.Load(settingsFile)

        Dim myField As Reflection.FieldInfo
        ' GetFields() returns public instance fields only, so private fields such as
        ' configFileOverride are not read back.
        Dim fieldList As Reflection.FieldInfo() = Me.GetType().GetFields()

        For Each myField In fieldList
            ' Field names contain no quotes, so they can sit inside the XPath literal. XPath
            ' ignores the spaces in this path.
            Dim curNode As XmlNode = configXmlDocument.SelectSingleNode(" // AppConfig / add[@key='" & myField.Name & "']")
            If curNode IsNot Nothing Then
                ' A value that cannot be converted to the field type throws here and stops
                ' loading. Fields set before it keep their new values.
                Dim value As Object = Convert.ChangeType(curNode.Attributes("value").Value, myField.FieldType)
                myField.SetValue(Me, value)
            End If
        Next

    End Sub

    ' A public sub to save settings to the config file.
    Public Sub Save()
        Dim settingsFile As String = GetConfigFile()
        ' Overwrites any existing file and writes it as UTF-16.
        Dim writer As New XmlTextWriter(settingsFile, System.Text.Encoding.Unicode)
        With writer
            .Formatting = Formatting.Indented
            .Indentation = 4
        End With
        writer.WriteStartDocument()
        writer.WriteStartElement("AppConfig")
        ' Includes non-public fields, so configFileOverride is written along with the settings.
        For Each myField As Reflection.FieldInfo In Me.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            writer.WriteStartElement("add")
            writer.WriteAttributeString("key", myField.Name)
            writer.WriteAttributeString("value", myField.GetValue(Me).ToString())
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
        writer.Close()
    End Sub


    ' A private function to determine the path
    ' to the configuration file.

    Private Function GetConfigFile() As String

        ' Place user config files in App folder under Application Data folder.

        ' The following path would probably work better as the APPLICATION folder,
        ' because the config file probably shouldn't be directly edited a user.
        ' http://msdn.microsoft.com/en-us/library/system.windows.forms.application.apppath.aspx
        ' http://msdn.microsoft.com/en-us/library/system.windows.forms.application.userappdatapath.aspx

        Dim path As String = Windows.Forms.Application.UserAppDataPath
        ' UserAppDataPath ends in the product version folder. Dropping that folder lets every
        ' version share one config file.
        path = path.Substring(0, path.LastIndexOf(IO.Path.DirectorySeparatorChar))
        Dim module_name As String = Reflection.Assembly.GetEntryAssembly().Location
        path &= IO.Path.DirectorySeparatorChar & IO.Path.GetFileName(module_name)
        If configFileOverride = "" Then
            ' Example: ...\Product\Tool.exe becomes ...\Product\Tool.config.xml.
            path = path.Substring(0, path.LastIndexOf(".")) & ".config.xml"
        Else
            ' Strips the exe name again and places the override file name in the same folder.
            path = path.Substring(0, path.LastIndexOf(IO.Path.DirectorySeparatorChar)) & IO.Path.DirectorySeparatorChar & configFileOverride
        End If
        Return path
    End Function

    Public Sub OverrideConfigFileName(fileName As String)
        configFileOverride = fileName
    End Sub

    Default Public Property MRUFile(ByVal idx As Integer) As String
        Get
            ' Needs a public field named MRUFileName plus the index, so idx 3 reads MRUFileName3.
            ' If no such field exists, GetField returns Nothing and the access throws.
            Dim fld As Reflection.FieldInfo = Me.GetType().GetField("MRUFileName" & idx)
            Return fld.GetValue(Me).ToString
        End Get
        Set(ByVal Value As String)
            Dim fld As Reflection.FieldInfo = Me.GetType().GetField("MRUFileName" & idx)
            fld.SetValue(Me, Value.ToString)
        End Set
    End Property

    Public Function GetSymbology(ByVal CADSection As String, ByVal symbName As String, ByVal defaultSettings As String) As String
        ' Example: "Curb" and "Top (Left)" give the field name "CurbTopLeft".
        Dim fieldName As String = FixFieldName(CADSection & symbName)
        Dim fld As Reflection.FieldInfo = Me.GetType().GetField(fieldName)
        Dim fieldValue As String
        ' An unknown field leaves fld as Nothing. The resulting throw is caught, so the default is
        ' used, just as for an empty value.
        Try
            fieldValue = fld.GetValue(Me).ToString
        Catch
            fieldValue = ""
        End Try
        If fieldValue = "" Then
            fieldValue = defaultSettings
        End If
        Return fieldValue
    End Function

    Public Sub SetSymbology(ByVal CADsection As String, ByVal symbName As String, ByVal settingStr As String)
        Dim fieldName As String = FixFieldName(CADsection & symbName)
        ' There is no Try here, so a name with no matching field throws, unlike GetSymbology.
        Dim fld As Reflection.FieldInfo = Me.GetType().GetField(fieldName)
        fld.SetValue(Me, settingStr)
    End Sub

    Private Function FixFieldName(ByVal origName As String) As String
        Dim fieldName As String
        fieldName = Replace(origName, " ", "")
        fieldName = Replace(fieldName, "/", "")
        fieldName = Replace(fieldName, "(", "")
        fieldName = Replace(fieldName, ")", "")
        fieldName = Replace(fieldName, "-", "")
        Return fieldName
    End Function

    Public Property GroupMenuState(ByVal group As String) As String
        Get
            'returns True if item is checked off in the menu
            Dim fld As Reflection.FieldInfo = Me.GetType().GetField("GroupStr")
            ' InStr returns a 1-based position, so any match counts as true. A listed group yields
            ' "False" and an unlisted one yields "True".
            If InStr(fld.GetValue(Me), "|" & group & "|") Then
                Return "False"
            End If
            Return "True"
        End Get
        Set(ByVal Value As String)
            Dim fld As Reflection.FieldInfo = Me.GetType().GetField("GroupStr")
            ' Replaces the whole GroupStr with Value. The group argument is not used.
            fld.SetValue(Me, Value)
        End Set
    End Property
#End Region

End Class
