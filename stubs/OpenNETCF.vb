' Stand-ins for the OpenNETCF library of the device: NotifyIcon, Environment2 and the
' GetSetting/SaveSetting of its VisualBasic.Interaction hand on to the desktop's own classes;
' IO.DriveInfo stands in for the device's storage.
Imports System.Collections.Generic

Namespace OpenNETCF.Windows.Forms

    Public Class NotifyIcon
        Private WithEvents niTray As New Global.System.Windows.Forms.NotifyIcon

        Public Event Click As EventHandler

        Public Property Icon As Global.System.Drawing.Icon
            Get
                Return niTray.Icon
            End Get
            Set(ByVal value As Global.System.Drawing.Icon)
                niTray.Icon = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return niTray.Text
            End Get
            Set(ByVal value As String)
                niTray.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return niTray.Visible
            End Get
            Set(ByVal value As Boolean)
                niTray.Visible = value
            End Set
        End Property

        Private Sub niTray_Click(ByVal sender As Object, ByVal e As EventArgs) Handles niTray.Click
            RaiseEvent Click(Me, e)
        End Sub
    End Class

End Namespace

Namespace OpenNETCF

    Public NotInheritable Class Environment2
        ''' <summary>
        ''' Only Windows is defined, with the desktop enum's value, unlike OpenNETCF's
        ''' Environment2.SpecialFolder, which lists further folders.
        ''' </summary>
        Public Enum SpecialFolder
            Windows = Global.System.Environment.SpecialFolder.Windows
        End Enum

        Public Shared Function GetFolderPath(ByVal folder As SpecialFolder) As String
            Return Global.System.Environment.GetFolderPath(CType(folder, Global.System.Environment.SpecialFolder))
        End Function

        Public Shared ReadOnly Property SystemDirectory As String
            Get
                Return Global.System.Environment.SystemDirectory
            End Get
        End Property
    End Class

End Namespace

Namespace OpenNETCF.VisualBasic

    Public NotInheritable Class Interaction
        Public Shared Function GetSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal [Default] As String) As String
            Return Global.Microsoft.VisualBasic.Interaction.GetSetting(AppName, Section, Key, [Default])
        End Function

        Public Shared Sub SaveSetting(ByVal AppName As String, ByVal Section As String, ByVal Key As String, ByVal Setting As String)
            Global.Microsoft.VisualBasic.Interaction.SaveSetting(AppName, Section, Key, Setting)
        End Sub
    End Class

End Namespace

Namespace OpenNETCF.IO

    ''' <summary>
    ''' The device's storage: the root, whose ToString is "\" (this machine's "/"), and one storage
    ''' card for each folder listed in the environment variable STORAGE_CARDS (separated by ':').
    ''' </summary>
    Public Class DriveInfo
        Private ReadOnly strRoot As String

        Private Sub New(ByVal root As String)
            strRoot = root
        End Sub

        Public Shared Function GetDrives() As DriveInfo()
            Dim drives As New List(Of DriveInfo) From {New DriveInfo("\")}
            For Each folder As String In If(Global.System.Environment.GetEnvironmentVariable("STORAGE_CARDS"), "").Split(":"c)
                If folder <> "" Then drives.Add(New DriveInfo(folder))
            Next
            Return drives.ToArray()
        End Function

        Public ReadOnly Property AvailableFreeSpace As Long
            Get
                Return New Global.System.IO.DriveInfo(strRoot.Replace("\"c, "/"c)).AvailableFreeSpace
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return strRoot
        End Function
    End Class

End Namespace
