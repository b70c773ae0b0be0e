' Stand-in for the maker's library ValretroLibraryVB (report output), which can't be had here.
Imports System.Globalization
Imports System.Text

Namespace ValretroLibraryVB

    Public Enum OutputKind
        Header
        Line
        Blank
        Url
        Image
        Section
    End Enum

    ''' <summary>One entry of a report: a header, a line of text, a link, an image or a nested section.</summary>
    Public Class ClsOutput
        Public Property Kind As OutputKind
        Public Property Level As Integer
        Public Property Key As String
        Public Property Text As String
        Public Property Subtitle As String
        Public Property Url As String
        Public Property Section As ClsOutput_Collection
    End Class

    ''' <summary>A report: its entries in the order they were added.</summary>
    Public Class ClsOutput_Collection
        Inherits List(Of ClsOutput)

        Public ReadOnly Property HasItems As Boolean
            Get
                Return Count > 0
            End Get
        End Property

        Public Overloads Sub Add(section As ClsOutput_Collection)
            If section IsNot Nothing Then MyBase.Add(New ClsOutput With {.Kind = OutputKind.Section, .Section = section})
        End Sub

        Public Sub AddHdr(level As Integer, key As String, title As String, Optional subtitle As String = "")
            MyBase.Add(New ClsOutput With {.Kind = OutputKind.Header, .Level = level, .Key = key, .Text = title, .Subtitle = subtitle})
        End Sub

        Public Sub AddBlank()
            MyBase.Add(New ClsOutput With {.Kind = OutputKind.Blank, .Text = ""})
        End Sub

        Public Sub AddLine(text As String)
            MyBase.Add(New ClsOutput With {.Kind = OutputKind.Line, .Text = text})
        End Sub

        Public Sub AddLineMulti(text As String, Optional a As Object = Nothing, Optional b As Object = Nothing, Optional c As Object = Nothing, Optional d As Object = Nothing, Optional width As Integer = 105)
            AddLine(text)
        End Sub

        Public Sub AddURL(caption As String, url As String, text As String)
            MyBase.Add(New ClsOutput With {.Kind = OutputKind.Url, .Key = caption, .Url = url, .Text = text})
        End Sub

        Public Sub AddImage(name As String, Optional size As Integer = 100)
            MyBase.Add(New ClsOutput With {.Kind = OutputKind.Image, .Text = name, .Level = size})
        End Sub

        Public Function [With]() As ClsOutput_Collection
            Return Me
        End Function

        ''' <summary>The report as readable text.</summary>
        Public Function ToText() As String
            Dim sb As New StringBuilder
            For Each o In Me
                Select Case o.Kind
                    Case OutputKind.Header
                        sb.AppendLine(New String("="c, Math.Max(1, 3 - o.Level)) & " " & o.Text & If(String.IsNullOrEmpty(o.Subtitle), "", " - " & o.Subtitle))
                    Case OutputKind.Url
                        sb.AppendLine($"{o.Key} {o.Text} <{o.Url}>")
                    Case OutputKind.Image
                        sb.AppendLine($"[Image: {o.Text}]")
                    Case OutputKind.Section
                        sb.Append(o.Section.ToText)
                    Case Else
                        sb.AppendLine(Html.StripHTML(o.Text))
                End Select
            Next
            Return sb.ToString
        End Function
    End Class

    Public Module Html
        ''' <summary>A symbol with a subscript, written as markup.</summary>
        Public Function Subscript(text As String, subscriptText As String) As String
            Return $"{text}<sub>{subscriptText}</sub>"
        End Function

        Public Function StripHTML(text As String) As String
            If text Is Nothing Then Return ""
            Return System.Text.RegularExpressions.Regex.Replace(text, "<[^>]*>", "")
        End Function

        Public Function IsBlank(text As Object) As Boolean
            Return text Is Nothing OrElse String.IsNullOrWhiteSpace(text.ToString)
        End Function
    End Module

    Public Module ValretroFunctions
        ''' <summary>One release of a program's history: its header, date and notes.</summary>
        Public Function VersionRelease(version As Integer, releaseDate As String, notes As String()) As ClsOutput_Collection
            Dim o As New ClsOutput_Collection
            o.AddHdr(0, version.ToString, $"Version {version}", releaseDate)
            o.AddBlank()
            For Each note In notes
                o.AddLineMulti("• " & note)
            Next
            o.AddBlank()
            Return o
        End Function

        ''' <summary>The leading number of a text, as Val reads it, with either decimal mark.</summary>
        Public Function StrVal(text As String) As Double
            If String.IsNullOrWhiteSpace(text) Then Return 0
            Return Val(text.Trim.Replace(","c, "."c))
        End Function

        ''' <summary>The folder whose stack files the automated batch runs, kept in the settings.</summary>
        Public Function GetSourceFolder() As String
            Return Settings.Value("Batch", "SourceFolder", IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "BatchTool", "Source"))
        End Function
    End Module

End Namespace
