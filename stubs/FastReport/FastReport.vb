' Stand-in for FastReport .NET (a commercial report engine that no package registry serves).
' It holds only the members this program's forms use. A report layout (.frx) is read as plain
' XML: each page holds bands; a band naming a DataSource prints once per row of that registered
' table, any other band prints once. Each TextObject's Text is printed with its [Table.Column]
' expressions replaced by the row's values, so the preview shows the figures the program computed.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml

Namespace FastReport
    ''' <summary>A registered table and whether the report may use it.</summary>
    Public Class DataSourceBase
        Public Property Name As String
        Public Property Enabled As Boolean
        Public Property Table As DataTable
    End Class

    Public Class Report
        Inherits System.ComponentModel.Component

        Private layout As XmlDocument
        Private ReadOnly sources As New Dictionary(Of String, DataSourceBase)

        ''' <summary>The control ShowPrepared prints the prepared pages into.</summary>
        Public Property Preview As Preview.PreviewControl
        ' the lines of each prepared page
        Private ReadOnly PreparedPages As New List(Of List(Of String))

        Public Sub Load(ByVal fileName As String)
            layout = New XmlDocument
            layout.Load(fileName)
        End Sub

        ''' <summary>Registers every table of the set under its own table name.</summary>
        Public Sub RegisterData(ByVal data As DataSet)
            For Each t As DataTable In data.Tables
                sources(t.TableName) = New DataSourceBase With {.Name = t.TableName, .Table = t}
            Next
        End Sub

        Public Function GetDataSource(ByVal name As String) As DataSourceBase
            If sources.ContainsKey(name) Then Return sources(name)
            Return Nothing
        End Function

        Public Function Prepare() As Boolean
            PreparedPages.Clear()
            For Each page As XmlElement In layout.DocumentElement.SelectNodes("ReportPage")
                Dim lines As New List(Of String)
                For Each band As XmlElement In page.ChildNodes.OfType(Of XmlElement)()
                    Dim source As DataSourceBase = GetDataSource(band.GetAttribute("DataSource"))
                    If band.GetAttribute("DataSource") = "" Then
                        lines.Add(PrintBand(band, Nothing))
                    ElseIf source IsNot Nothing AndAlso source.Enabled Then
                        For Each row As DataRow In source.Table.Rows
                            lines.Add(PrintBand(band, row))
                        Next
                    End If
                Next
                PreparedPages.Add(lines)
            Next
            Return True
        End Function

        Public Sub ShowPrepared()
            Preview.Items.Clear()
            For i As Integer = 0 To PreparedPages.Count - 1
                Preview.Items.Add("- " & (i + 1) & " -")
                For Each line As String In PreparedPages(i)
                    Preview.Items.Add(line)
                Next
            Next
        End Sub

        ''' <summary>The band's text objects on one line; a column of another table takes that table's first row.</summary>
        Private Function PrintBand(ByVal band As XmlElement, ByVal row As DataRow) As String
            Dim texts As New List(Of String)
            For Each obj As XmlElement In band.SelectNodes("TextObject")
                texts.Add(Regex.Replace(obj.GetAttribute("Text"), "\[([^\[\].]+)\.([^\[\]]+)\]",
                    Function(m As Match)
                        Dim r As DataRow = row
                        If r Is Nothing OrElse r.Table.TableName <> m.Groups(1).Value Then
                            Dim source As DataSourceBase = GetDataSource(m.Groups(1).Value)
                            If source Is Nothing OrElse Not source.Enabled OrElse source.Table.Rows.Count = 0 Then Return ""
                            r = source.Table.Rows(0)
                        End If
                        Return r(m.Groups(2).Value).ToString()
                    End Function))
            Next
            Return String.Join("  ", texts)
        End Function
    End Class
End Namespace

Namespace FastReport.Utils
    Public Class Res
        ' the locale file of the engine's own texts; this stand-in's preview has none to translate
        Private Shared LocaleFile As String

        Public Shared Sub LoadLocale(ByVal fileName As String)
            LocaleFile = fileName
        End Sub
    End Class
End Namespace

Namespace FastReport.Preview
    ''' <summary>Lists the prepared pages line by line.</summary>
    Public Class PreviewControl
        Inherits ListBox

        Public Sub New()
            Font = New System.Drawing.Font(FontFamily.GenericMonospace, 10)
            HorizontalScrollbar = True
        End Sub
    End Class
End Namespace
