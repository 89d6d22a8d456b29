Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' XmlSerializer reads and writes the public fields of this class. The field initializers act as
''' defaults: they apply on a first run and to any element missing from the XML file, because
''' deserialization only sets the elements it finds.
''' </summary>
<Serializable()> _
Public Class GlobalConfig

    Public AllwaysOnTop As Boolean = False
    Public TransparencyPercent As String = "100"
    Public ShowFoundRecordOnly As Boolean = False
    Public AutoMoveWindow As Boolean = False

    Public Left As Long = 0
    Public Top As Long = 0
    Public Width As Long = 300
    Public Height As Long = 220

    Public Column0_Width As Long = 60
    Public Column1_Width As Long = 60
    Public Column2_Width As Long = 60
    Public Column3_Width As Long = 60
    Public Column4_Width As Long = 60

    Public Column0_Index As Long = 0
    Public Column1_Index As Long = 1
    Public Column2_Index As Long = 2
    Public Column3_Index As Long = 3
    Public Column4_Index As Long = 4

    Public IP As String = "192.168.0.92"
    Public Port As String = "23"
    Public Login As String = "login"
    Public PasswdPrompt As String = "Password"
    Public Prompt As String = "Romprise"
    Public User As String = "mtcl"
    Public Passwd As String = "<password>"

    Public LineNumberFilter As String = ""

    Public CauBusy As Boolean = True
    Public CauNormCC As Boolean = False
    Public CauNoAnswer As Boolean = False
    Public CauUnalocated As Boolean = False
    Public CauCircuitNotAv As Boolean = False
    Public CauMessageNotCompat As Boolean = False
    Public CauConnected As Boolean = False
    Public CuaUnknown As Boolean = False

    Public Incoming As Boolean = True
    Public IncomingAlerted As Boolean = False
    Public Outgoing As Boolean = False

    Public LogFileName As String = "SELRODEX.txt"
    Public LogToFile As Boolean = False
    Public LogFilterFileName As String = "SELRODEXFilter.txt"
    Public LogToFilterFile As Boolean = False
    Public LogToScr As Boolean = False
    Public FullTelnetEcho As Boolean = False
    Public FilterOutputOnly As Boolean = False
    Public LogToSQL As Boolean = False
    Public sSpyServer As String = "LOCALHOST\SQLEXPRESS"
    Public sSpyDatabase As String = "TeliMan"
    Public sSpyUser As String = "TeliMan"
    Public sSpyPassword As String = "<password>"
    Public sSpyPrefix As String = "0"
    Public LogToProtocol As Boolean = False
    Public sProtocolPrefix As String = "0"

    ' Repository Zugriff
    Public PbIniPath As String = ""
    ''' <summary>
    ''' Because this is a Const, XmlSerializer does not write it. Only PbIniPath is stored, and
    ''' GetPbIniConnectionStr appends it as the data source.
    ''' </summary>
    Public Const PbIniConnectionStr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="

    Public FacilityIn As Boolean = False
    Public FacilityOut As Boolean = False
    Public sLicenceKey As String = ""

    ''' <summary>
    ''' Works on the global gCfg rather than on Me. Load assigns a freshly deserialized object to
    ''' gCfg, so the instance this is called on is left behind once loading succeeds.
    ''' </summary>
    Public Sub Initialize()
        Dim bLoaded As Boolean = False
        Dim fcfg As frmConfiguration

        Try
            bLoaded = gCfg.Load()
            ' Save runs whether or not Load succeeded. A missing or unreadable file is therefore
            ' rewritten with the defaults, and a loaded file is rewritten with any newly added
            ' fields at their defaults.
            gCfg.Save()
            ' The configuration dialog opens only when loading failed, which is typically on first
            ' start.
            If Not bLoaded Then
                fcfg = New frmConfiguration
                fcfg.ShowDialog()
                fcfg = Nothing
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("GlobalConfig.Initialize " & ex.ToString)
            fcfg = Nothing
        End Try
    End Sub

    Public Function GetPbIniConnectionStr() As String
        Dim s As String = ""
        Try
            ' If PbIniPath is empty, the result is just the provider prefix ending in "Data
            ' Source=".
            s = PbIniConnectionStr & PbIniPath
        Catch ex As Exception
            ErrLog.ErrorAction("GlobalConfig.GetPbIniConnectionStr " & ex.ToString)
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Fills PbIniPath from the registry only when PbIniPath is still empty and the registry value
    ''' is non-empty, so a path already set is never overwritten. For example, a registry value of
    ''' C:\App becomes C:\App\TMServer\CentralFolder\PbIniSrv.mdb.
    ''' </summary>
    Public Sub CheckPbiSrvPath()
        Dim sPath As String = ""
        Dim sTriusPath As String = ""

        Try
            sTriusPath = Reg.GetKeyStringHKLM(Reg.RegPathDefault, "TriusPath", "")

            If Len(sTriusPath) > 0 Then
                sPath = sTriusPath & "\TMServer\CentralFolder\PbIniSrv.mdb"
            End If

            If (Len(sPath) > 0) And (Len(PbIniPath) < 1) Then
                PbIniPath = sPath
                Save()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("GlobalConfig.CheckPbiSrvPath " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Always serializes the global gCfg, not Me, to SELRODEX_Config.xml in the application folder.
    ''' FileMode.Create truncates any existing file first. On any exception it logs the error and
    ''' returns False.
    ''' </summary>
    Public Function Save() As Boolean
        Dim s As XmlSerializer
        Dim fs As FileStream

        Try
            s = New XmlSerializer(GetType(GlobalConfig))
            fs = New FileStream(My.Application.Info.DirectoryPath & "\SELRODEX_Config.xml", FileMode.Create)
            s.Serialize(fs, gCfg)
            fs.Close()
            s = Nothing
            Return True
        Catch ex As Exception
            ErrLog.ErrorAction("GlobalConfig.Save " & ex.ToString)
            Return False
        End Try
    End Function

    Public Function Load() As Boolean
        Dim s As XmlSerializer
        Dim fs As FileStream

        Try
            s = New XmlSerializer(GetType(GlobalConfig))
            ' The file is opened read-only with FileShare.None. A missing file, a file locked by
            ' another process or malformed XML each lead to the Catch block, which returns False
            ' without logging.
            fs = New FileStream(My.Application.Info.DirectoryPath & "\SELRODEX_Config.xml", FileMode.Open, FileAccess.Read, FileShare.None)
            gCfg = CType(s.Deserialize(fs), GlobalConfig)
            fs.Close()
            Return True
        Catch
            ' fs is still Nothing when the FileStream constructor itself fails, hence the check
            ' before closing.
            If Not fs Is Nothing Then fs.Close()
            Return False
        End Try

    End Function

End Class
