' Shows a splash window with a status line and the running assembly's version, and can swap the
' status line for a help link that opens the options dialog. The constructor sets the title and
' first status once. Load and Activated put the labels back to their default state, and
' VisibleChanged picks between that state and the link state. Closing is blocked unless
' AppSettings.IsVerbose2 is true.
Option Explicit On

Imports System.Reflection
Imports System.Windows.Forms
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Web.UI

Public Class SplashForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call quack()

    End Sub

    Public Function GetVersionText() As String

        Dim thisVersion As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version

        Dim major As String = thisVersion.Major.ToString()
        Dim minor As String = thisVersion.Minor.ToString()
        Dim build As String = thisVersion.Build.ToString()

        Return (major + "." + minor + "." + build)

    End Function

    Private Sub SplashForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled while IsVerbose2 is false, so the form stays open.
        e.Cancel = Not AppSettings.IsVerbose2
    End Sub

    Private Sub SplashForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call resetMe()
    End Sub

    Private Sub SplashForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call resetMe()
    End Sub

    ''' <summary>
    ''' Shows the status and version labels and hides the help link; the status text depends on
    ''' whether the main form has any tabs yet.
    ''' </summary>
    Private Sub resetMe()
        StatusLabel.Visible = True
        VersionLabel.Visible = True
        HelpLink.Visible = False
        If Reporting.MainForm.AppContext.MainTabs.TabCount = 0 Then
            StatusLabel.Text = AppSettings.FormatText("d271", My.Resources.gku, "", "", "")
        Else
            StatusLabel.Text = AppSettings.FormatText("d273", "d274", "", "", "")
        End If
        VersionLabel.Text = "d275" + Me.GetVersionText + "d276"
        VersionLabel.BackColor = System.Drawing.Color.Transparent
        StatusLabel.BackColor = System.Drawing.Color.Transparent
    End Sub

    ''' <summary>
    ''' Runs once from the constructor; the message boxes appear only when logging is enabled.
    ''' </summary>
    Private Sub quack()
        If AppSettings.IsLoggingEnabled = True Then
            MsgBox("d214")
        End If

        Me.Text = AppSettings.FormatText("d210", My.Resources.hbd, "", "", "")
        StatusLabel.Text = AppSettings.FormatText("d271", "d277", "", "", "")

        If AppSettings.IsLoggingEnabled = True Then
            MsgBox("d278")
        End If
    End Sub

    Private Sub SplashForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The link state needs all four checks to pass: no SQL Server, at least one main tab,
        ' ConfigValues(1) longer than three characters, and a selected tab above zero; any failed
        ' check falls back to resetMe.
        If JallaTo.modSQL.Using_SQL_Server = False Then
            If Reporting.MainForm.AppContext.MainTabs.TabCount > 0 Then
                If Len(AppSettings.ConfigValues(1)) > 3 Then
                    If AppSettings.GetSelectedTab() > 0 Then
                        StatusLabel.Visible = False
                        VersionLabel.Visible = True
                        HelpLink.Visible = True
                    Else
                        Call resetMe()
                    End If
                Else
                    Call resetMe()
                End If
            Else
                Call resetMe()
            End If
        Else
            Call resetMe()
        End If
    End Sub

    Private Sub HelpLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles HelpLink.LinkClicked
        Reporting.MainForm.AppContext.ShowOptionsDialog()
    End Sub
End Class
