Imports System.Drawing.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

#Region "Dim's"
    ''' <summary>
    ''' A Dim at class level is Private. None of these fields can be reached from outside this
    ''' class.
    ''' </summary>
    Dim _isInitialized As Boolean
    ''' <summary>
    ''' An Integer field starts at 0, not -1. Before it is set, it points at the first item rather
    ''' than at no selection.
    ''' </summary>
    Dim _selectedIndex As Integer
    ''' <summary>
    ''' Boolean fields start as False, so this reads False until some code sets it.
    ''' </summary>
    Dim _isDirty As Boolean
    ''' <summary>
    ''' A String field starts as Nothing, and calling a member such as Length on it throws until it
    ''' is assigned.
    ''' </summary>
    Dim _currentFilePath As String
    ''' <summary>
    ''' Texts of the folder and database prompts, by number.
    ''' </summary>
    Dim ls(17) As String
#End Region

End Class
