' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.FileListBox (VB6 file list box): a ListBox that lists the
' files of Path matching Pattern (several patterns separated by ";").
Imports System.IO

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class FileListBox
        Inherits ListBox

        Private m_Path As String = Directory.GetCurrentDirectory()
        Private m_Pattern As String = "*.*"

        Public Event PathChange As EventHandler
        Public Event PatternChange As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        <DefaultValue("*.*")>
        Public Property Pattern As String
            Get
                Return m_Pattern
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then value = "*.*"
                m_Pattern = value
                RefreshList()
                RaiseEvent PatternChange(Me, EventArgs.Empty)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Path As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                m_Path = value
                RefreshList()
                RaiseEvent PathChange(Me, EventArgs.Empty)
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property FileName As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return CStr(Items(SelectedIndex))
            End Get
            Set(ByVal value As String)
                SelectedIndex = Items.IndexOf(value)
            End Set
        End Property

        Public Overrides Sub Refresh()
            RefreshList()
            MyBase.Refresh()
        End Sub

        Private Sub RefreshList()
            Items.Clear()
            Dim dir As String = m_Path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
            If dir.Length = 0 OrElse Not Directory.Exists(dir) Then Exit Sub
            Dim names As New List(Of String)
            For Each pat As String In m_Pattern.Split(";"c)
                If pat.Trim().Length = 0 Then Continue For
                For Each f As String In Directory.GetFiles(dir, pat.Trim())
                    Dim n As String = System.IO.Path.GetFileName(f)
                    If Not names.Contains(n) Then names.Add(n)
                Next
            Next
            names.Sort(StringComparer.OrdinalIgnoreCase)
            For Each n As String In names
                Items.Add(n)
            Next
        End Sub
    End Class

End Namespace
