' Holds a text file's lines as list items, one per line, so callers can find a line by
' case-insensitive substring and write the list back out.
Imports System.IO

Public Class FileArray
    Inherits ArrayList
    Public Sub New(filename As String)
        Dim sr As New StreamReader(filename)
        While Not (sr.EndOfStream)
            Me.Add(sr.ReadLine)
        End While
        sr.Close()
    End Sub

    Public Sub SaveAs(filename As String)
        Using sw As New StreamWriter(filename)
            Dim s As String
            For Each s In Me
                sw.WriteLine(s)
            Next
        End Using
    End Sub

    Public Function LocateTag(tag As String) As Integer
        Return LocateTag(tag, 0)
    End Function

    Public Function LocateTag(tag As String, start As Integer) As Integer
        For i As Integer = start To Count - 1
            If Me.Item(i).ToString.ToUpper.Contains(tag.ToUpper) Then
                Return i
            End If
        Next
        ' The result is -1 when no line from start onward contains the tag, including when start
        ' is at or past Count.
        Return -1
    End Function
End Class
