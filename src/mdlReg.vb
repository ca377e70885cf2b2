Option Strict On
Option Explicit On 
Imports System.IO
Module mdlReg
    ''' <summary>
    ''' Path of the key file in the startup folder; RegisterMe reads only its first line.
    ''' </summary>
    Public strKeyPath As String = String.Concat(StartupPath(), "\key.txt")
    ''' <summary>
    ''' Appended directly to strWinFolder, so it carries its own leading backslash.
    ''' </summary>
    Private strRegFile As String = "\duralire"
    ''' <summary>
    ''' The earliest known first-run time, taken from either the stored setting or the marker file's
    ''' creation time.
    ''' </summary>
    Private dtFirstTime As DateTime
    Private dtNow As DateTime
    ''' <summary>
    ''' Whole days since dtFirstTime. It is forced to 50 when more than 250 searches were made,
    ''' which puts it past the 30-day limit that ShowReg checks.
    ''' </summary>
    Public intDuration As Integer
    Private strRegPath As String
    Private srKey As IO.StreamReader
    Private strKey As String
    ''' <summary>
    ''' Running digit sum built by CheckRegKey and compared with intCheckSum.
    ''' </summary>
    Private intSum As Integer
    Private i As Integer

    ''' <summary>
    ''' A key that passes CheckRegKey disables the registration menu items and the reminder timer
    ''' and ends here. Otherwise control falls through to trial tracking, which creates the marker
    ''' file if needed, computes intDuration and may show frmReg.
    ''' </summary>
    Public Sub RegisterMe()
        ' These bytes are written into the marker file only when it is created in the Windows
        ' folder.
        Dim bytTest() As Byte = Text.Encoding.Default.GetBytes("1221Laasdee__233211,,PPpPaaa22assddffcccergdsfgssdrr4332gg")
        If File.Exists(strKeyPath) Then
            Try
                srKey = New StreamReader(strKeyPath, Text.Encoding.Default)
                srKey.BaseStream.Seek(0, SeekOrigin.Begin)
                ' If the file is empty, ReadLine returns Nothing and Key.Replace in CheckRegKey
                ' throws, so the read-fault message below is shown instead.
                strKey = srKey.ReadLine()
                srKey.Close()
                If CheckRegKey(strKey) = False Then
                    MsgBox(strMsgBoxWrongKey, , "Talletro")
                Else
                    Talletro.mmiShowReg.Enabled = False
                    Talletro.cmiShowReg.Enabled = False
                    Talletro.tmrReg.Enabled = False
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox(strmsgboxKeyReadFault, , "Talletro")
            End Try
        End If
        ' The marker lives in the Windows folder when it exists, otherwise at the settings file
        ' path in the startup folder.
        If Directory.Exists(strWinFolder) Then
            strRegPath = strWinFolder + strRegFile
        Else
            strRegPath = StartupPath() + strSettingFile
        End If
        If File.Exists(strRegPath) = False Then
            ' The settings-file fallback is created empty; if writing the Windows-folder marker
            ' fails, an empty file is tried instead.
            If strRegPath.EndsWith(strSettingFile) = True Then
                Try
                    File.Create(strRegPath)
                Catch
                End Try
            Else
                Try
                    Dim objRegFile As FileStream = File.Create(strRegPath)
                    objRegFile.Write(bytTest, 0, bytTest.Length)
                    objRegFile.Close()
                Catch
                    Try
                        File.Create(strRegPath)
                    Catch
                    End Try
                End Try
            End If
            ' A missing marker counts as a first run, so blFirstTime suppresses ShowReg for this
            ' call and is reset at the end.
            MsgBox(strMsgboxShowTrial, , "Talletro")
            blFirstTime = True
        End If
        Try
            ' "leer" is the default returned when the setting is absent, so the current time is
            ' stored only once and the first recorded time persists.
            If OpenNETCF.VisualBasic.Interaction.GetSetting("WinSYSrun", "59x3", "Icon", "leer") = "leer" Then
                OpenNETCF.VisualBasic.Interaction.SaveSetting("WinSYSrun", "59x3", "Icon", DateTime.Now.ToString)
            End If
        Catch ex As Exception
        End Try
        Try
            ' Takes the earlier of the marker's creation time and the stored time. For example, a
            ' file created on day 10 with a stored day 3 gives day 3. If the setting can't be
            ' parsed, CDate throws and the file time is used.
            If File.GetCreationTime(strRegPath) > CDate(OpenNETCF.VisualBasic.Interaction.GetSetting("WinSYSrun", "59x3", "Icon", "")) Then
                dtFirstTime = CDate(OpenNETCF.VisualBasic.Interaction.GetSetting("WinSYSrun", "59x3", "Icon", ""))
            Else
                dtFirstTime = File.GetCreationTime(strRegPath)
            End If
        Catch
            dtFirstTime = File.GetCreationTime(strRegPath)
        End Try

        dtNow = DateTime.Now
        ' .Days truncates, so 30 days and 23 hours gives 30.
        intDuration = dtNow.Subtract(dtFirstTime).Days

        If intNumberOfSearches > 250 Then
            intDuration = 50
            SaveNumberOfSearches()
        End If

        If blFirstTime = False Then
            ShowReg()
        End If
        blFirstTime = False
    End Sub

    Public Sub ShowReg()
        ' Up to day 30 the trial still runs. For example, intDuration 12 shows 18 days left and
        ' 250 minus the search count as remaining searches.
        If intDuration < 31 Then
            frmReg.lblReg1.Text = strLBLReg1Text1 + " " + CStr(30 - intDuration) + " " + strLBLReg1Text2a + " (max. " + CStr(250 - intNumberOfSearches) + " " + strLBLReg1Searches + "). " + strLBLReg1Text2b
            frmReg.lblReg2.Text = strLBLReg1Text3
        Else
            'Do not work with the this Program because word meaning and search function would not work.
            frmReg.lblReg1.Text = strLBLReg1TextMustBuy1
            frmReg.lblReg2.Text = strLBLReg1TextMustBuy2
            ' Past the trial, editing, navigation and search are disabled, and the word list shows
            ' only the registration notices.
            Talletro.DisableEdit(True)
            Talletro.tlbbBack.Enabled = False
            Talletro.tlbbForward.Enabled = False
            Talletro.txtSearch.ReadOnly = True
            Talletro.txtSearch.Text = ""
            CleanMean()
            Talletro.btnSearch.Enabled = False
            Talletro.lbWords.Enabled = False
            Talletro.lbWords.Items.Clear()
            Talletro.lbWords.Items.Add(strLBWordsRegInfo1)
            Talletro.lbWords.Items.Add(strLBWordsRegInfo2)
            Talletro.lbWords.Items.Add(strLBWordsRegInfo3)
            frmReg.btnRegTest.Enabled = False
        End If
        Try
            ' The flag is set before the modal dialog opens; any exception from ShowDialog is
            ' ignored.
            blIsShownFrmReg = True
            frmReg.ShowDialog()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the registration reminder should be shown now. It repeats RegisterMe's
    ''' marker and first-time logic, then limits the reminder using a per-day file in the startup
    ''' folder.
    ''' </summary>
    Public Function ShowRegInfoToday() As Boolean
        ' This function writes different content into the files it creates than RegisterMe does.
        Dim bytTest() As Byte = Text.Encoding.Default.GetBytes("sqlCE_::1221Laasdee__233211,,PPpPaaa22assd98963dffcccergdsfgssdrr4332gg")
        If intNumberOfSearches > 250 Then
            SaveNumberOfSearches()
            ShowRegInfoToday = True
            Exit Function
        End If
        Try
            If OpenNETCF.VisualBasic.Interaction.GetSetting("WinSYSrun", "59x3", "Icon", "leer") = "leer" Then
                OpenNETCF.VisualBasic.Interaction.SaveSetting("WinSYSrun", "59x3", "Icon", DateTime.Now.ToString)
            End If
        Catch ex As Exception
        End Try
        
        If Directory.Exists(strWinFolder) Then
            strRegPath = strWinFolder + strRegFile
        Else
            strRegPath = StartupPath() + strSettingFile
        End If
        ' A missing marker restarts the trial: the file is created, the trial message is shown and
        ' no reminder is due.
        If File.Exists(strRegPath) = False Then
            If strRegPath.EndsWith(strSettingFile) = True Then
                Try
                    File.Create(strRegPath)
                Catch
                End Try
            Else
                Try
                    Dim objRegFile As FileStream = File.Create(strRegPath)
                    objRegFile.Write(bytTest, 0, bytTest.Length)
                    objRegFile.Close()
                Catch
                    Try
                        File.Create(strRegPath)
                    Catch
                    End Try
                End Try
            End If
            MsgBox(strMsgboxShowTrial, , "Talletro")
            ShowRegInfoToday = False
            Exit Function
        End If
        Try
            If File.GetCreationTime(strRegPath) > CDate(OpenNETCF.VisualBasic.Interaction.GetSetting("WinSYSrun", "59x3", "Icon", "")) Then
                dtFirstTime = CDate(OpenNETCF.VisualBasic.Interaction.GetSetting("WinSYSrun", "59x3", "Icon", ""))
            Else
                dtFirstTime = File.GetCreationTime(strRegPath)
            End If
        Catch
            dtFirstTime = File.GetCreationTime(strRegPath)
        End Try

        dtNow = DateTime.Now
        intDuration = dtNow.Subtract(dtFirstTime).Days

        If intNumberOfSearches > 250 Then
            intDuration = 50
            SaveNumberOfSearches()
        End If

        ' The creation time of this file records the last day the check ran. On the very first
        ' check the reminder is due only from day 14.
        If File.Exists(StartupPath() + strRegInfoTodayFile) = False Then
            If intDuration >= 14 Then
                ShowRegInfoToday = True
            Else
                ShowRegInfoToday = False
            End If
            Try
                Dim objRegFile As FileStream = File.Create(StartupPath() + strRegInfoTodayFile)
                objRegFile.Write(bytTest, 0, bytTest.Length)
                objRegFile.Close()
            Catch
                Try
                    File.Create(StartupPath() + strRegInfoTodayFile)
                Catch
                End Try
            End Try
            Exit Function
        Else
            ' Only the day of the year is compared, so the same day number in another year also
            ' counts as today.
            If File.GetCreationTime(StartupPath() + strRegInfoTodayFile).DayOfYear = DateTime.Now.DayOfYear Then
                ' On a day already checked, the reminder is repeated only after the 30-day trial
                ' is over.
                If intDuration < 31 Then
                    ShowRegInfoToday = False
                    Exit Function
                Else
                    ShowRegInfoToday = True
                    Exit Function
                End If
            Else
                ' On a new day the reminder is due from day 14 on. The file is deleted and
                ' recreated so its creation date becomes today for the next comparison.
                If intDuration >= 14 Then
                    ShowRegInfoToday = True
                Else
                    ShowRegInfoToday = False
                End If
                File.Delete(StartupPath() + strRegInfoTodayFile)
                Try
                    Dim objRegFile As FileStream = File.Create(StartupPath() + strRegInfoTodayFile)
                    objRegFile.Write(bytTest, 0, bytTest.Length)
                    objRegFile.Close()
                Catch
                    Try
                        File.Create(StartupPath() + strRegInfoTodayFile)
                    Catch
                    End Try

                End Try
                Exit Function
            End If
        End If
    End Function


    ''' <summary>
    ''' Strips hyphens, requires exactly 16 characters and sums the digit characters; letters add
    ''' nothing. For example, "1234-5678-ABCD-EFGH" has 16 characters after stripping and a digit
    ''' sum of 36, so it passes only when intCheckSum is 36. A wrong length shows the message and
    ''' returns False, the default value.
    ''' </summary>
    Public Function CheckRegKey(ByVal Key As String) As Boolean
        Key = Key.Replace("-", "")
        If Key.Length <> 16 Then
            MsgBox(strMsgBoxWrongKey, , "Talletro")
            Exit Function
        End If
        intSum = 0
        For i = 0 To Key.Length - 1
            If IsNumeric(Key.Chars(i).ToString) Then
                intSum += CInt(Key.Chars(i).ToString)
            End If
        Next i
        If intSum = intCheckSum Then
            CheckRegKey = True
        Else
            CheckRegKey = False
        End If
    End Function
End Module
