' Pads text with equal runs of spaces on both sides so it sits centred in a field of the given
' width.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ADODB
Imports System.Web.UI.WebControls
Imports System.Security.Cryptography
Imports System.Collections.Specialized


Partial Module Module2

    Public retvalx As New ListDictionary
    Public Function AlignCentre(ByRef TXT As String, ByRef within As Integer)
        On Error Resume Next
        AlignCentre = String.Empty
        Dim Length As Integer
        Dim center As Integer
        Dim x As Integer
        ' Length is measured on the trimmed text, but the untrimmed text is what gets padded.
        Length = Len(LTrim(RTrim(TXT)))
        center = within - Length
        ' Int floors, so "ab" within 7 gives x=2 and "  ab  ". If the width is below the length,
        ' Space fails and the function returns the empty string.
        x = Int(center / 2)
        AlignCentre = Space(x) & TXT & Space(x)
    End Function

End Module
