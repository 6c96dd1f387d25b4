Option Strict On
Option Explicit On
Option Compare Binary

''' <summary>
''' Holds the user's preferences as public fields with defaults and stores them in a single XML file
''' through XmlSerializer. Save writes the shared gSettings instance, not necessarily this object.
''' Restore replaces gSettings with a new deserialized instance, so any field not found in the file
''' keeps its declared default. SettingsFile gives the path used by both, a folder above the
''' versioned application-data folder.
''' </summary>
Public Class clsSettings

    Public AccountChildGridColumnWidths As String = ""
    Public AcntPageSetupData As New clsPageSetupData
    Public AcntSortOptions As Integer = 0
    Public AGEditEnable As Boolean = False
    Public ATOptAmount As Boolean = True
    Public ATOptCaseSensitive As Boolean = False
    Public ATOptComments As Boolean = True
    Public ATOptDate As Boolean = True
    Public ATOptDescription As Boolean = True
    Public ATOptSearchHidden As Boolean = False
    Public BIDoubleClickToEdit As Boolean = False
    Public BIOptAmount As Boolean = True
    Public BIOptAmount2 As Boolean = True
    Public BIOptCaseSensitive As Boolean = False
    Public BIOptCategoryItems As Boolean = True
    Public BIOptComments As Boolean = True
    Public BIOptDescription As Boolean = True
    Public BIOptDisabledItems As Boolean = True
    Public BIOptEndDate As Boolean = True
    Public BIOptNormalItems As Boolean = True
    Public BIOptStartDate As Boolean = True
    Public BIPrintDisabledBIS As Boolean = False
    Public BISearchMode As BIMODE = BIMODE.ALL
    ''' <summary>
    ''' Read at sort time by the selection code; 0 and 1 pick the two date layouts, and the value is
    ''' also cast to SORT_ORDER when no sort order is given.
    ''' </summary>
    Public BISortPreference As Integer = 0
    Public BudgetChildGridColumnWidths As String = ""
    Public BudgetPageSetupData As New clsPageSetupData
    Public CategoryLineColor As String = "Blue"
    Public DefaultDirectory As String = ""
    Public FandRLeft As Integer = 0
    Public FandRTop As Integer = 0
    Public FileFilterIndex As Integer = 0
    Public HideOldTransactions As Boolean = False
    Public LargeButtons As Boolean = False
    Public LastAccount As String = ""
    Public LastBudget As String = ""
    Public LastSavedAppVersion As String = ""
    ''' <summary>
    ''' Stored as an integer and not as the enum, with maximized as the default window state.
    ''' </summary>
    Public LastWindowState As Int32 = CInt(FormWindowState.Maximized)
    Public ManagePrinterSetupsSeparately As Boolean = False
    Public MaxMRUs As Int32 = 9
    Public MDIFormHeight As Int32 = 0
    Public MDIFormLeft As Int32 = 0
    Public MDIFormTop As Int32 = 0
    Public MDIFormWidth As Int32 = 0
    Public MRUs As String = ""
    Public RequireCheckoffEnable As Boolean = False
    Public RestoreDefaultDirectory As Boolean = True
    Public RestoreLastAccount As Boolean = False
    Public RestoreLastBudget As Boolean = False
    Public TextBoxEnterKeyBeep As Boolean = True
    Public Trace As Boolean = False

    ''' <summary>
    ''' Sets LastSavedAppVersion on gSettings before writing; FileMode.Create replaces any existing
    ''' file.
    ''' </summary>
    Public Sub Save()
        Dim objSerializer As System.Xml.Serialization.XmlSerializer
        objSerializer = New System.Xml.Serialization.XmlSerializer(GetType(clsSettings))
        gSettings.LastSavedAppVersion = "010"
        Dim objFileStream As System.IO.FileStream
        Try
            ' The outer Catch handles failure to open the file, and the inner Catch handles
            ' failure while serializing.
            objFileStream = New System.IO.FileStream(SettingsFile(), System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Try
                objSerializer.Serialize(objFileStream, gSettings)
            Catch ex As Exception
                DisplayMessage(Err(), "Error Saving Settings", MsgBoxStyle.Exclamation)
            Finally
                objFileStream.Close()
            End Try
        Catch ex As Exception
            DisplayMessage(Err(), "Error creating settings file: " & SettingsFile(), MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Public Function SettingsFile() As String
        Dim szTemp As String
        Dim sinstr As Long
        szTemp = Application.UserAppDataPath

        ' cut the path off where the version folder begins
        sinstr = InStr(szTemp, Application.ProductVersion, CompareMethod.Binary)

        Return Left(szTemp, CInt(sinstr - 1)) & "Settings.xml"
    End Function
    ''' <summary>
    ''' Returns without change when no settings file exists; if deserializing fails, gSettings keeps
    ''' its current values and a message is shown.
    ''' </summary>
    Public Sub Restore()
        Dim objSerializer As System.Xml.Serialization.XmlSerializer
        objSerializer = New System.Xml.Serialization.XmlSerializer(GetType(clsSettings))
        If Not System.IO.File.Exists(SettingsFile()) Then
            Exit Sub
        End If
        Dim objFileStream As System.IO.FileStream
        objFileStream = New System.IO.FileStream(SettingsFile(), System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Try
            gSettings = CType(objSerializer.Deserialize(objFileStream), clsSettings)
        Catch
            DisplayMessage(Err(), "Error Opening User Settings", MsgBoxStyle.Exclamation)
        End Try
        objFileStream.Close()
    End Sub
End Class
