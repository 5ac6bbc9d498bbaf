' Disposes the designer's components with the form, and keeps a shared list of weak references
' that is purged of collected entries only when the list reaches its capacity.
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents chkOutlookIncludeUser As System.Windows.Forms.CheckBox

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Globals"

    ''' <summary>
    ''' Shared by every instance and locked on itself while being changed.
    ''' </summary>
    Private Shared _weakReferences As New List(Of WeakReference)

    <DebuggerNonUserCode()>
    Private Shared Sub AddWeakReference(ByVal item As Object)
        SyncLock _weakReferences
            If _weakReferences.Count = _weakReferences.Capacity Then
                Dim index As Integer = 0
                For i As Integer = 0 To _weakReferences.Count - 1
                    Dim reference As WeakReference = _weakReferences(i)
                    If reference.IsAlive Then
                        ' Live entries are shifted left in place, so index ends as the count of
                        ' survivors.
                        If i <> index Then _weakReferences(index) = _weakReferences(i)
                        index += 1
                    End If
                Next
                _weakReferences.RemoveRange(index, _weakReferences.Count - index)
                ' Example: capacity 8 with 3 alive trims to capacity 3, then Add grows it to 6
                ' with 4 entries.
                _weakReferences.Capacity = _weakReferences.Count
            End If
            _weakReferences.Add(New WeakReference(item))
        End SyncLock
    End Sub

#End Region

End Class
