''' <summary>
''' Keeps the program's shared state in one module, so every field is a single global instance that
''' any form can reach without qualification. The fields hold settings and their stream handles,
''' search and display options, a database connection and command, arrays of edit controls, and the
''' texts for message boxes, labels and parts of speech. Forms coordinate by reading and setting
''' these flags; for example, the verbs form clears blIsShownVerbs when it closes. SetMsgBoxInfo is
''' the only procedure, and it swaps the info text between two languages.
''' </summary>
Module Variables

#Region "In Options Changes Required (and database-explorer)"
    Public strSearchMethod, strSearchFullMethod As String
    Public dblSearchDelayAuto As Double

    Public strUserLanguage, strDisplayMode, strNodeColor, strDesignMenu As String

    Public strColorSurface As String
    Public clrNodes, clrSurface As Color

    Public strDirectionOfTranslation, strShowTaskIcon As String

    ''' <summary>
    ''' The reader and writer are module-level, so every caller shares one of each, and a stream
    ''' stored here stays reachable until it is replaced.
    ''' </summary>
    Public srSettings As IO.StreamReader
    Public swSettings As IO.StreamWriter
    Public blSearchMethodChanged As Boolean

    Public trnNode1 As TreeNode
    Public intNodes As Integer

    Public strSearchLanguage, strTargetLanguage As String

    Public strDataSource, strDataPath As String

    Public conn As SqlServerCe.SqlCeConnection
#End Region

    Public blSearchInChangeDictonary As Boolean

#Region "Options and unchanged data options"
    ''' <summary>
    ''' The leading backslash shows that the name is meant to be joined onto a folder path rather
    ''' than used alone.
    ''' </summary>
    Public strSettingFile As String = "\settings.txt"
    Public blSettingsChanged As Boolean = False
    Public blSetSettingsNow As Boolean = False

    Public blSearchPerCTMSearchWord As Boolean = False

#End Region
#Region "Search / Show entries in form number 1"
    Public strStartWord As String
    Public strTable As String = "EnGe"
    ''' <summary>
    ''' The command is created once when the module initializes and is shared by every caller, so
    ''' its connection and command text carry over between uses until they are reassigned.
    ''' </summary>
    Public cmd As New SqlServerCe.SqlCeCommand
    Public blEdit As Boolean = False
    Public blCancel As Boolean

#End Region

#Region "Database: EditAdd"

    Public strRegInfoTodayFile As String = "\sqlce_wince"
    Public strMsgBoxEditAddPOSText, strMsgBoxEditAddSaveChangesText, strMsgBoxEditAddSaveChangesToWordText, strMsgBoxEditAddSaveNewEntryText, strMsgBoxEditAddNoDirectionText, strMsgBoxDeleteEntryText As String

    Public strMsgBoxMoveDBText, strMsgBoxMoveDBFaultText, strMsgBoxShowDB, strMsgBoxDBNotFound, strMsgBoxWrongDBSelected As String

    Public strMsgBoxSaveSettings, strMsgBoxWrongKey, strmsgboxKeyReadFault, strMsgBoxRegTrue As String
    'EnGeProv, EnGeO, EnGeOEntries, EnGe
    Public txtEditMean(49) As TextBox
    ''' <summary>
    ''' Like txtEditMean, each array is declared with upper bound 49, which gives 50 slots indexed 0
    ''' to 49, all Nothing until controls are stored in them.
    ''' </summary>
    Public lblEditNr(49) As Label
    Public cmbEditPOS(49) As ComboBox

    Public strRemStartEN As String = "?e?"
    Public strRemStartGE As String = "?g?"

#End Region

#Region "Hauptmenü"
    Public strMsgboxToShortForGlobal, strMsgboxInfoSimple, strMsgboxInfoExtended, strMsgboxInfoGlobal, strMsgboxNoEmptyEntry, strMsgboxSearchOnce, strMsgboxToManyMeans, strMsgboxMovingDone, strMsgboxShowTrial As String

#End Region

#Region "Regdialog"
    Public strLBWordsRegInfo1 As String
    Public strLBWordsRegInfo2 As String
    Public strLBWordsRegInfo3 As String
    Public strLBLReg1Text1, strLBLReg1Text2a, strLBLReg1Text2b, strLBLReg1Text3, strLBLReg1Searches As String
    Public strLBLReg1TextMustBuy1, strLBLReg1TextMustBuy2, strLBLReg1TextEnterCode1, strLBLReg1TextEnterCode2 As String
#End Region

#Region "Lade Worte"
    'For reaching key words
    Public blScrollRemStart, blRemFirstWord, blScrolled As Boolean
    Public strRemStartLast As String

#End Region

#Region "POS"

    Public strPOSVerb, strPOSNounNO, strPOSNounM, strPOSNounF, strPOSNounN, strPOSNounP, strPOSAdjective, strPOSAdverb, strPOSPreposition As String
    Public strPOSPronoun, strPOSConjunction, strPOSNumber, strPOSDeterminer, strPOSIndefiniteArticle, strPOSDefiniteArticle As String

    Public strPOSInterjection, strPOSPrefix, strPOSPhrase, strPOSMiscellaneous As String

    Public intlblPOScheck As Integer
    Public bllblPOSadd As Boolean
    Public strPOSlbMean As String

#End Region

    ''' <summary>
    ''' The flags start False and are cleared again when a form closes, as verbs does in its Closing
    ''' handler.
    ''' </summary>
    Public blIsShownEditAdd As Boolean = False
    Public blIsShownFrmReg As Boolean = False
    Public blIsShownOptions As Boolean = False
    Public blIsShownVerbs As Boolean = False

    Public blFirstTime As Boolean = False

    ''' <summary>
    ''' This starts as the same German text that SetMsgBoxInfo(False) assigns, so the English text
    ''' appears only after SetMsgBoxInfo(True) runs.
    ''' </summary>
    Public strMsgBoxInfo As String = "Talletro: Version 2.0" & vbNewLine & "Wörterbuch: Professional" & vbNewLine & "Deutsch - Englisch" & vbNewLine & "über 246.000 Stichwörter" & vbNewLine & "über 487.000 Einträge" & vbNewLine & vbNewLine & "© 2007/2008 Talletro"
    ''' <summary>
    ''' The value begins with a quote and a semicolon, so it must be appended right after an opened,
    ''' quoted data source value to close it and add the locale and autoshrink options.
    ''' </summary>
    Public strDataSourceInfos As String = "'; LCID=1031; Password='DATABASE_PASSWORD_PLACEHOLDER'; autoshrink threshold = 0;"


    ''' <summary>
    ''' The whole string is rebuilt on each call rather than edited, so repeated calls in any order
    ''' leave the text of the last language chosen.
    ''' </summary>
    Public Sub SetMsgBoxInfo(ByVal English As Boolean)

        If English = False Then
            strMsgBoxInfo = "Talletro: Version 2.0" & vbNewLine & "Wörterbuch: Professional" & vbNewLine & "Deutsch - Englisch" & vbNewLine & "über 246.000 Stichwörter" & vbNewLine & "über 487.000 Einträge" & vbNewLine & vbNewLine & "© 2007/2008 Talletro"
        Else
            strMsgBoxInfo = "Talletro: Version 2.0" & vbNewLine & "Dictionary: Professional" & vbNewLine & "German - English" & vbNewLine & "more than 246.000 keywords" & vbNewLine & "more than 487.000 entries" & vbNewLine & vbNewLine & "© 2007/2008 Talletro"
        End If

    End Sub

#Region "Zusätzliche Forms"
    Public x As Integer
    Public blContinueEditAdd As Boolean 'takes form editadd back to register form
    Public blDisplayLanguageChanged As Boolean 'takes form options back to register form
    Public strURLName, strURL As String
    Public blSelectTextSearch As Boolean
    Public intCheckSum As Integer = 31
    Public strVersion As String = "(Professional Edition)"

#End Region

#Region "Allg. AutoCount"
    Public intNumberOfSearches As Integer
    Public strNumberOfSearchesFilePath As String

#End Region

#Region "Neu (21.11.2007)"
    Public blLoadVerbs As Boolean = True
    Public blCloseCompletely As Boolean = False
    Public strWinFolder, strMoveBackToDevice As String
    Public blActivateTimer As Boolean = True
    Public blSearchInverted, blSearchOnce As Boolean
    Public strNoResults1 As String
    Public strExceptionOccured As String

#End Region

End Module
