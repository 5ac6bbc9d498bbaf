' A form that either previews a picture file or lets the user sketch freehand in black on a 750 by
' 750 bitmap and save it as a JPEG. The Saved flag switches modes: SaveButton picks a target path,
' sets Saved and clears the canvas, and only then do mouse presses draw line segments onto the
' shared bitmap through mygfx. OkButton cuts the bitmap to the picture box size, writes it to
' g_sPicture, then disposes the bitmap and its graphics and closes. Window state and size are read
' from config.ini on load and written back on close. ShowPreview must be set before the form loads
' for the preview button and picture to appear.
Imports System.ComponentModel
Imports System.Drawing.Bitmap
Imports System.IO


Public Class MainForm2
    Dim g_sPicture As String = ""
    Dim g_PenColor As Pen
    Dim MouseIsDown As Boolean
    Dim MouseDownX As Single
    Dim MouseDownY As Single
    Dim Saved As Boolean = False
    Dim FirstTime As Boolean = False
    Dim m_iSheet As Integer = 0
    ''' <summary>
    ''' The single canvas for the form's lifetime; mygfx draws into it, and both are disposed only
    ''' when OK saves, just before closing.
    ''' </summary>
    Dim mybmp As Bitmap = New Bitmap(750, 750)
    Dim mygfx As Graphics = Graphics.FromImage(mybmp)


    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ShowPreview() As Boolean
        Get
            Return Me.FirstTime
        End Get
        Set(ByVal Value As Boolean)
            Me.FirstTime = Value
        End Set
    End Property

    Public Property FileNumber() As Integer
        Get
            Return Me.m_iSheet
        End Get
        Set(ByVal Value As Integer)
            Me.m_iSheet = Value
        End Set
    End Property

    Public Property ImagePath() As String
        Get
            Return g_sPicture
        End Get
        Set(ByVal Value As String)
            g_sPicture = Value
        End Set
    End Property

    Private Sub LoadPicture()
        '
        ' Loads picture on picturebox (if it exists)
        '
        Me.PreviewPictureBox.Image = Nothing
        Me.PreviewPictureBox.ImageLocation = g_sPicture
        Me.PreviewPictureBox.SizeMode = PictureBoxSizeMode.Zoom
        SelectButton.Enabled = True
        ' ImageLocation is already set above; this check only applies to paths containing the img
        ' marker, testing the file named after the first five characters and warning when it is
        ' missing.
        If Len(g_sPicture) > 5 Then
            If g_sPicture.Contains("img:\\") Then
                If System.IO.File.Exists(g_sPicture.Substring(5)) Then
                    Me.PreviewPictureBox.ImageLocation = g_sPicture
                Else
                    MsgBox("The picture " & g_sPicture.Substring(5) & " cannot be found on the disk.")
                End If
            End If
        End If
    End Sub

    Private Sub ClearDesktop()
        ' Size mode Normal shows the bitmap unscaled, so mouse coordinates on the picture box
        ' match bitmap pixels, which the drawing handlers rely on.
        Me.PreviewPictureBox.Image = mybmp
        mygfx.Clear(Color.White)
        Me.PreviewPictureBox.SizeMode = PictureBoxSizeMode.Normal
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectButton.Click
        '
        ' Let the user pick a picture file and show it
        '
        Saved = False
        ' Clearing Saved leaves drawing mode, so mouse presses stop drawing and OK just closes.
        Me.ImageOpenDialog.Title = "Select the Logo picture for your company."
        Me.ImageOpenDialog.FileName = ""
        Me.ImageOpenDialog.Filter = "(Pictures)|*.jpg;*.png;*.bmp"
        Me.ImageOpenDialog.ShowDialog()
        ' FileName was reset above, so a cancelled dialog leaves it empty and the current picture
        ' unchanged.
        If Me.ImageOpenDialog.FileName <> "" Then
            g_sPicture = Me.ImageOpenDialog.FileName
            LoadPicture()
        End If
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PreviewPictureBox.MouseDown
        If Saved = True Then
            MouseIsDown = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewPictureBox.MouseEnter
        If Saved = True Then
            Me.Cursor = Cursors.Cross
        End If
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewPictureBox.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PreviewPictureBox.MouseMove
        If MouseIsDown = True Then
            ' Each move draws a 3 pixel segment from the last point to the current one and then
            ' makes the current point the start of the next segment.
            mygfx.DrawLine(New Pen(Color.Black, 3), MouseDownX, MouseDownY, e.X, e.Y)
            MouseDownX = e.X
            MouseDownY = e.Y
            ' Reassigning the image makes the picture box show the updated bitmap.
            Me.PreviewPictureBox.Image = mybmp
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PreviewPictureBox.MouseUp
        MouseIsDown = False
        MouseDownX = e.X
        MouseDownY = e.Y
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If Saved = True Then
            ' In drawing mode with no path set, OK does nothing and the form stays open.
            If Len(g_sPicture) > 0 Then
                Try
                    ' The saved area is the picture box's visible size, not the full 750 by 750
                    ' canvas; a box larger than the bitmap makes Clone fail, which the Catch
                    ' reports.
                    Dim rect As New Rectangle(0, 0, PreviewPictureBox.Width, PreviewPictureBox.Height)
                    Dim tmp As Drawing.Bitmap = mybmp.Clone(rect, Imaging.PixelFormat.DontCare)
                    tmp.Save(g_sPicture, System.Drawing.Imaging.ImageFormat.Jpeg)
                    tmp = Nothing
                Catch ex As Exception
                    MsgBox("Error al salvar imagen: " + Err.Description)
                End Try
                ' The canvas is disposed and the form closed whether or not the save succeeded.
                mybmp.Dispose()
                mygfx.Dispose()

                Close()
            End If
        Else
            Close()
        End If
    End Sub

    Private Sub imgForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim myconfig As IniFile
        '
        ' Save window state
        '
        myconfig = New IniFile(AppSettings.AppDataDirectory & "config.ini")
        ' Maximized is stored as maximized, Normal as restored, and any other state, such as
        ' minimized, as normal, which the load handler leaves at designer defaults.
        myconfig.WriteString("general", "windowstate", If(Me.WindowState = FormWindowState.Maximized, "maximized", If(Me.WindowState = FormWindowState.Normal, "restored", "normal")))
        myconfig.WriteString("general", "width", Convert.ToString(Me.Width))
        myconfig.WriteString("general", "height", Convert.ToString(Me.Height))
        myconfig = Nothing
    End Sub

    Private Sub imgForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim myconfig As IniFile
        Dim cfigData As String
        '
        ' recover last window status if still possible
        '
        myconfig = New IniFile(AppSettings.AppDataDirectory & "config.ini")
        cfigData = myconfig.ReadString("general", "windowstate", "normal")
        Select Case cfigData
            Case "normal"
            Case "restored"
                Try
                    ' Defaults are 797 by 671; a non-numeric or out-of-range value throws and the
                    ' empty Catch keeps the designer size.
                    Me.Width = Convert.ToInt16(myconfig.ReadString("general", "width", "797"))
                    Me.Height = CType(Convert.ToInt16(myconfig.ReadString("general", "height", "671")), Integer)
                    ' An oversized window is shrunk to the screen minus 50 and then centred: with
                    ' a 1920 wide screen and a stored 2000, width becomes 1870 and Left (1920 -
                    ' 1870) / 2 = 25.
                    If Me.Width > Screen.PrimaryScreen.Bounds.Width Then Me.Width = Screen.PrimaryScreen.Bounds.Width - 50
                    If Me.Height > Screen.PrimaryScreen.Bounds.Height Then Me.Height = Screen.PrimaryScreen.Bounds.Height - 50
                    Me.Left = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
                    Me.Top = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)
                Catch ex As Exception
                End Try
            Case "maximized"
                Me.WindowState = FormWindowState.Maximized
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select
        '
        ' select buttons
        '
        If Me.ShowPreview = True Then
            SelectButton.Enabled = True
            SelectButton.Visible = True
            LoadPicture()
        End If
    End Sub

    Private Sub btnLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        '
        ' Choose where a new drawing is saved and start with a blank canvas
        '
        SaveDialog.Title = "Save picture as"
        ' The dialog starts in the folder part of the second configured value.
        SaveDialog.InitialDirectory = Path.GetDirectoryName(AppSettings.ConfigValues(1))
        SaveDialog.CheckPathExists = True
        SaveDialog.AddExtension = True
        SaveDialog.Filter = "(Pictures)|*.jpg"
        ' The suggested name carries the file number, so FileNumber 3 gives picture3.jpg.
        SaveDialog.FileName = "picture" & CStr(Me.FileNumber) & ".jpg"
        ' Cancelling keeps the current mode and canvas untouched.
        If SaveDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Len(SaveDialog.FileName) > 0 Then g_sPicture = SaveDialog.FileName
        ' Only from here on do mouse presses draw, and OK saves to the chosen path.
        Saved = True
        ClearDesktop()
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ' In preview mode with nothing saved, Clear empties the path and reloads, which blanks the
        ' picture box; after a save in preview mode it does nothing.
        If Saved = False Then
            If Me.ShowPreview = True Then
                g_sPicture = ""
                LoadPicture()
            End If
        End If
        ' Outside preview mode Clear closes the form with a No result instead of clearing.
        If Not Me.ShowPreview Then
            DialogResult = DialogResult.No
            Close()
        End If
    End Sub
End Class
