' Stand-in for the outside word-processing library Aspose.Word, which no registry serves here: only
' the members that MsgBox.ExportToWord calls, merging an RTF template (such as MergeTemplate.doc)
' whose merge fields are MERGEFIELD field groups.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Word

    Public Enum SaveFormat
        Doc = 0
    End Enum

    Public Class Word
        Public Function Open(ByVal sFileName As String) As Document
            Return New Document(File.ReadAllText(sFileName))
        End Function
    End Class

    Public Class Document
        Friend sRtf As String
        Private oMailMerge As MailMerge

        Friend Sub New(ByVal sText As String)
            sRtf = sText
            oMailMerge = New MailMerge(Me)
        End Sub

        Public ReadOnly Property MailMerge() As MailMerge
            Get
                Return oMailMerge
            End Get
        End Property

        ''' <summary>Writes the document into the stream; Doc is its RTF text, which Word opens as a .doc.</summary>
        Public Sub Save(ByVal oStream As Stream, ByVal oFormat As SaveFormat)
            Dim aBytes() As Byte = Encoding.ASCII.GetBytes(sRtf)
            oStream.Write(aBytes, 0, aBytes.Length)
        End Sub
    End Class

    Public Class MailMerge
        ' {\field{\*\fldinst MERGEFIELD Name}{\fldrslt ...}}
        Private Const FIELD_PATTERN As String = "\{\\field\{\\\*\\fldinst\s+MERGEFIELD\s+(\w+)\s*\}\{\\fldrslt[^{}]*\}\}"
        Private oDocument As Document

        Friend Sub New(ByVal oParent As Document)
            oDocument = oParent
        End Sub

        ''' <summary>
        ''' Repeats the body (from the first \pard to the closing brace) once per row, each copy's merge
        ''' fields filled with that row's value of the column of the same name; other fields stay.
        ''' </summary>
        Public Sub Execute(ByVal oTable As DataTable)
            Dim sRtf As String = oDocument.sRtf
            Dim nBeg As Integer = sRtf.IndexOf("\pard")
            Dim nEnd As Integer = sRtf.LastIndexOf("}")
            Dim sBody As String = sRtf.Substring(nBeg, nEnd - nBeg)
            Dim oOut As New StringBuilder(sRtf.Substring(0, nBeg))

            For Each oRow As DataRow In oTable.Rows
                oOut.Append(Regex.Replace(sBody, FIELD_PATTERN, Function(oMatch As Match) _
                    If(oTable.Columns.Contains(oMatch.Groups(1).Value), EscapeRtf(oRow(oMatch.Groups(1).Value)), oMatch.Value)))
            Next

            oDocument.sRtf = oOut.Append(sRtf.Substring(nEnd)).ToString
        End Sub

        ''' <summary>Removes the merge fields that Execute left unfilled.</summary>
        Public Sub DeleteFields()
            oDocument.sRtf = Regex.Replace(oDocument.sRtf, FIELD_PATTERN, "")
        End Sub

        Private Shared Function EscapeRtf(ByVal oVal As Object) As String
            Dim oOut As New StringBuilder
            Dim sVal As String = ""

            If Not IsDBNull(oVal) Then sVal = CStr(oVal)

            For Each c As Char In sVal
                If c = "\"c Or c = "{"c Or c = "}"c Then
                    oOut.Append("\"c).Append(c)
                ElseIf AscW(c) > 127 Then
                    oOut.Append("\u").Append(CShort(AscW(c) - CInt(IIf(AscW(c) > 32767, 65536, 0)))).Append("?"c)
                Else
                    oOut.Append(c)
                End If
            Next

            Return oOut.ToString
        End Function
    End Class

End Namespace
