Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    Dim _inputPath As String
    Dim _dataSet As DataSet
    Dim _isRunning As Boolean

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents Progress As System.Windows.Forms.ProgressBar

    Private Shared _liveReferences As New List(Of WeakReference)
    ' Create a shared collection instance that houses your forms.  
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Shared Sub TrackReference(ByVal target As Object)
        SyncLock _liveReferences
            If _liveReferences.Count = _liveReferences.Capacity Then
                ' Searching the collection can take a decent amount of CPU time for large collections.  
                ' Cleaning it before it gets to capacity will ensure it does not waste unnecessary time resizing. 
                Dim i As Integer = 0
                For j As Integer = 0 To _liveReferences.Count - 1
                    If _liveReferences.Item(j).IsAlive Then
                        If j <> i Then
                            _liveReferences.Item(i) = _liveReferences.Item(j)
                        End If
                        i += 1
                    End If
                Next
                _liveReferences.RemoveRange(i, _liveReferences.Count - i)
                ' Free up memory
                _liveReferences.Capacity = _liveReferences.Count
            End If
            _liveReferences.Add(New WeakReference(target))
        End SyncLock
    End Sub  ' Add a form to the shared collection before it is shown.  

    Public Sub New()
        TrackReference(Me)
        ' Track this form. It's being created.  

        'This call is required by the windows form designer.
        InitializeComponent()

        FinishInitialization()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProgressForm))
        Me.Progress = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'Progress
        '
        Me.Progress.Location = New System.Drawing.Point(10, 10)
        Me.Progress.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Progress.Name = StringDecoder.DecodeString("小实䬸ⶺ㺼䲾昀呂幄分䠈吊儌ᬎ", 57785)
        Me.Progress.Size = New System.Drawing.Size(460, 30)
        Me.Progress.Step = 1
        Me.Progress.TabIndex = 0
        Me.Progress.Value = 1
        '
        'ProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(482, 50)
        Me.Controls.Add(Me.Progress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeString("小实䘶䨸Ḻ值䠾刀缂昄帆䰈吊刌伎", 59176)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.DecodeString("畖甘䄚娜尞礠儢爤琦捨䨪䐬刮屰眲璴匶瀸怺缼䄾伀崅", 61861)
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Private Sub FinishInitialization()
    End Sub

    Public Property Caption() As String
        Get
            Return _inputPath
        End Get
        Set(ByVal value As String)
            _inputPath = value
        End Set
    End Property

    Public Property IsRunning() As Boolean
        Get
            Return _isRunning
        End Get
        Set(ByVal value As Boolean)
            _isRunning = value
        End Set
    End Property

End Class
