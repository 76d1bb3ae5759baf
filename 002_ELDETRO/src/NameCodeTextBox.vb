Option Strict Off
Option Explicit On
''' <summary>
''' The name box of the processing-charge and department dialogs. Their modules fill it the way
''' the old list box was filled: Clear(), then for each row the name and then the code are written
''' to Text. Those pairs become the box's pick list (Items) once EndLoad is called, and CodeOf
''' gives the code of a picked name. Outside a load, Text is an ordinary text property.
''' </summary>
Friend Class NameCodeTextBox
    Inherits System.Windows.Forms.TextBox

    Private Loading As Boolean
    Private Pending As New List(Of String)
    Public ReadOnly Items As New List(Of KeyValuePair(Of String, String))

    Public Shadows Sub Clear()
        MyBase.Clear()
        Items.Clear()
        Pending.Clear()
        Loading = True
    End Sub

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            If Loading Then
                Pending.Add(value)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ends a load: the written values are paired into (name, code) items, the box is emptied and
    ''' the names are offered as suggestions.
    ''' </summary>
    Public Sub EndLoad()
        If Not Loading Then Exit Sub
        Loading = False
        Dim names As New AutoCompleteStringCollection
        For i As Integer = 0 To Pending.Count - 2 Step 2
            Items.Add(New KeyValuePair(Of String, String)(Pending(i), Pending(i + 1)))
            names.Add(Pending(i))
        Next
        Pending.Clear()
        MyBase.Text = ""
        Me.AutoCompleteCustomSource = names
        Me.AutoCompleteSource = AutoCompleteSource.CustomSource
        Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
    End Sub

    ''' <summary>
    ''' The code of the item whose name equals the box text (case ignored), or "" when none does.
    ''' </summary>
    Public Function CodeOf(ByVal name As String) As String
        For Each it In Items
            If String.Equals(it.Key.Trim, name.Trim, StringComparison.OrdinalIgnoreCase) Then Return it.Value
        Next
        Return ""
    End Function
End Class
