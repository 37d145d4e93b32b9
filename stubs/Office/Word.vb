' Stands in for Microsoft Word (ProgId "Word.Application"): only the members the add-in calls, late-bound.
' A document keeps its text as Word does (each paragraph ends in vbCr); ConvertToTable makes the paragraphs of a
' range the rows of a table; SaveAs writes plain text: one line a paragraph, a table row's cells separated by tabs.
Namespace Microsoft.Office.Interop.Word

    <System.Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Documents As New Documents

        Public ReadOnly Property Selection As Selection
            Get
                Return Documents.L.Last().Sel
            End Get
        End Property

        Public Sub Quit()
            Documents.L.Clear()
        End Sub
    End Class

    Public Class Documents
        Friend ReadOnly L As New List(Of Document)

        Public Function Add() As Document
            Dim d As New Document(Me)
            L.Add(d)
            Return d
        End Function
    End Class

    Public Class Document
        Friend T As String = vbCr
        Friend ReadOnly Ranges As New List(Of Range), Sel As Selection, Owner As Documents
        Public ReadOnly Property Tables As New Tables

        Friend Sub New(o As Documents)
            Owner = o
            Sel = New Selection(Me)
        End Sub

        ' Replaces the text from p to q by s. Other ranges move with the text after q; one that ends at q keeps its
        ' end unless it is an insertion point there.
        Friend Sub Put(src As Range, p As Integer, q As Integer, s As String)
            T = T.Substring(0, p) & s & T.Substring(q)
            Dim d = s.Length - q + p
            For Each r In Ranges
                If r Is src Then Continue For
                If r.B > q OrElse r.B = q AndAlso r.A = q Then r.B += d
                If r.A >= q Then r.A += d
            Next
        End Sub

        Public Sub SaveAs(FileName As String)
            System.IO.File.WriteAllText(FileName, T.Replace(vbCr, Environment.NewLine))
        End Sub

        Public Sub Close()
            Owner.L.Remove(Me)
        End Sub
    End Class

    Public Class Range
        Friend ReadOnly D As Document
        Friend A, B As Integer

        Friend Sub New(d As Document, a As Integer, b As Integer)
            Me.D = d : Me.A = a : Me.B = b
            d.Ranges.Add(Me)
        End Sub

        ' 1 (start) or 0 (end).
        Public Sub Collapse(Optional Direction As Integer = 1)
            If Direction = 0 Then A = B Else B = A
        End Sub

        Public Sub InsertAfter(Text As String)
            D.Put(Me, B, B, Text)
            B += Text.Length
        End Sub

        Public Sub InsertParagraphAfter()
            InsertAfter(vbCr)
        End Sub

        ' Each paragraph becomes a row, split into cells at Separator; short rows get empty cells.
        Public Function ConvertToTable(Separator As String) As Table
            Dim s = D.T.Substring(A, B - A)
            If s.EndsWith(vbCr) Then s = s.Remove(s.Length - 1)
            Dim rows = s.Split(CChar(vbCr)).Select(Function(p) Split(p, Separator)).ToList()
            Dim n = rows.Max(Function(r) r.Length)
            s = String.Concat(rows.Select(Function(r) String.Join(vbTab, r.Concat(Enumerable.Repeat("", n - r.Length))) & vbCr))
            D.Put(Me, A, B, s)
            B = A + s.Length
            Dim t As New Table
            D.Tables.L.Add(t)
            Return t
        End Function
    End Class

    Public Class Selection
        Inherits Range
        Public Property Style As Object

        Friend Sub New(d As Document)
            MyBase.New(d, 0, 0)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(D, A, B)
            End Get
        End Property

        ' By paragraphs (Unit 4), forward; it stops at the end of the document.
        Public Function Move(Unit As Integer, Count As Integer) As Integer
            Dim n = 0, last = D.T.Length - 1
            A = B
            Do While n < Count AndAlso A < last
                A = Math.Min(D.T.IndexOf(vbCr, A) + 1, last)
                n += 1
            Loop
            B = A
            Return n
        End Function

        ' To the end of the document (Unit 6).
        Public Sub EndKey(Unit As Integer)
            A = D.T.Length - 1
            B = A
        End Sub

        Public Sub TypeText(Text As String)
            D.Put(Me, A, B, Text)
            A += Text.Length
            B = A
        End Sub

        Public Sub TypeParagraph()
            TypeText(vbCr)
        End Sub
    End Class

    Public Class Tables
        Friend ReadOnly L As New List(Of Table)

        Public Function Item(Index As Integer) As Table
            Return L(Index - 1)
        End Function
    End Class

    Public Class Table
        Friend Format As Object

        Public Sub AutoFormat(Format As Object)
            Me.Format = Format
        End Sub
    End Class

End Namespace
