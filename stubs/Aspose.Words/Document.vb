' Stand-in for the report library (Aspose.Words): the document, its range and the replace
' calls, written from the program's callers. The document work is handed on to
' DocumentFormat.OpenXml, so a template is a Word document in the OOXML format, whatever its name.
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Aspose.Words

    ''' <summary>What the evaluator tells Range.Replace to do with a match.</summary>
    Public Enum ReplaceAction
        ' 0, so an evaluator that returns nothing replaces the match.
        Replace = 0
    End Enum

    ''' <summary>Called once for each match of Range.Replace(Regex, ...).</summary>
    Public Delegate Function ReplaceEvaluator(ByVal sender As Object, ByVal e As ReplaceEvaluatorArgs) As ReplaceAction

    ''' <summary>The match handed to a ReplaceEvaluator.</summary>
    Public Class ReplaceEvaluatorArgs
        Private mobjMatchNode As Node
        Private mstrReplacement As String = ""

        Friend Sub New(ByVal objMatchNode As Node)
            mobjMatchNode = objMatchNode
        End Sub

        ''' <summary>The run that holds the whole match and nothing else.</summary>
        Public ReadOnly Property MatchNode() As Node
            Get
                Return mobjMatchNode
            End Get
        End Property

        ''' <summary>The text put in place of the match when the evaluator returns Replace.</summary>
        Public Property Replacement() As String
            Get
                Return mstrReplacement
            End Get
            Set(ByVal value As String)
                mstrReplacement = value
            End Set
        End Property
    End Class

    ''' <summary>A place in a document (a run), as MatchNode gives it.</summary>
    Public Class Node
        Private mobjDocument As Document
        Friend Element As W.Run

        Friend Sub New(ByVal objDocument As Document, ByVal objElement As W.Run)
            mobjDocument = objDocument
            Element = objElement
        End Sub

        Public ReadOnly Property Document() As Document
            Get
                Return mobjDocument
            End Get
        End Property
    End Class

    ''' <summary>A Word document, loaded from a file and kept in memory until saved.</summary>
    Public Class Document
        Private mobjStream As MemoryStream
        Friend Package As WordprocessingDocument

        ''' <summary>Loads the Word (OOXML) document at strFileName, whatever its extension.</summary>
        Public Sub New(ByVal strFileName As String)
            Dim abytContent() As Byte = File.ReadAllBytes(strFileName)
            mobjStream = New MemoryStream()
            mobjStream.Write(abytContent, 0, abytContent.Length)
            mobjStream.Position = 0
            Package = WordprocessingDocument.Open(mobjStream, True)
        End Sub

        Public ReadOnly Property Range() As Range
            Get
                Return New Range(Me)
            End Get
        End Property

        ''' <summary>Writes the document to strFileName as OOXML, whatever the extension (.doc too).</summary>
        Public Sub Save(ByVal strFileName As String)
            Package.Save()
            Using objCopyStream As New MemoryStream()
                Using objCopy As WordprocessingDocument = Package.Clone(objCopyStream, True)
                End Using
                File.WriteAllBytes(strFileName, objCopyStream.ToArray())
            End Using
        End Sub

        ''' <summary>The body, then the headers and footers: the parts whose text Range covers.</summary>
        Friend Function StoryRoots() As List(Of OpenXmlElement)
            Dim objRoots As New List(Of OpenXmlElement)
            Dim objMainPart As MainDocumentPart = Package.MainDocumentPart
            objRoots.Add(objMainPart.Document.Body)
            For Each objHeaderPart As HeaderPart In objMainPart.HeaderParts
                objRoots.Add(objHeaderPart.Header)
            Next
            For Each objFooterPart As FooterPart In objMainPart.FooterParts
                objRoots.Add(objFooterPart.Footer)
            Next
            Return objRoots
        End Function
    End Class

    ''' <summary>All the text of a document. A tag is matched on a paragraph's text joined over its
    ''' runs, so a tag that Word split over several runs is still found.</summary>
    Public Class Range
        Private mobjDocument As Document

        Friend Sub New(ByVal objDocument As Document)
            mobjDocument = objDocument
        End Sub

        ''' <summary>The text of every paragraph, each ended by a carriage return.</summary>
        Public ReadOnly Property Text() As String
            Get
                Dim objText As New System.Text.StringBuilder
                For Each objParagraph As W.Paragraph In Paragraphs()
                    objText.Append(ParagraphText(objParagraph)).Append(vbCr)
                Next
                Return objText.ToString
            End Get
        End Property

        ''' <summary>Replaces every occurrence of strOld by strNew (Nothing taken as ""); the match is
        ''' case-insensitive unless blnMatchCase, and inside longer text unless blnWholeWord.</summary>
        Public Function Replace(ByVal strOld As String, ByVal strNew As String, ByVal blnMatchCase As Boolean, ByVal blnWholeWord As Boolean) As Integer
            Dim intCount As Integer = 0
            Dim strPattern As String
            Dim objOptions As RegexOptions = RegexOptions.None

            If String.IsNullOrEmpty(strOld) Then Return 0
            If strNew Is Nothing Then strNew = ""
            strPattern = Regex.Escape(strOld)
            If blnWholeWord Then strPattern = "\b" & strPattern & "\b"
            If Not blnMatchCase Then objOptions = RegexOptions.IgnoreCase

            For Each objParagraph As W.Paragraph In Paragraphs()
                Dim objMatches As MatchCollection = Regex.Matches(ParagraphText(objParagraph), strPattern, objOptions)
                ' Last to first, so the positions of the earlier matches stay where they were.
                For intMatch As Integer = objMatches.Count - 1 To 0 Step -1
                    ReplaceSpan(objParagraph, objMatches(intMatch).Index, objMatches(intMatch).Length, strNew)
                    intCount += 1
                Next
            Next
            Return intCount
        End Function

        ''' <summary>Calls objEvaluator once for each match of objRegex, last to first unless
        ''' blnIsForward. Each match is first put in a run of its own, which MatchNode gives.</summary>
        Public Function Replace(ByVal objRegex As Regex, ByVal objEvaluator As ReplaceEvaluator, ByVal blnIsForward As Boolean) As Integer
            Dim objMatchRuns As New List(Of W.Run)

            For Each objParagraph As W.Paragraph In Paragraphs()
                For Each objMatch As Match In objRegex.Matches(ParagraphText(objParagraph))
                    If objMatch.Length > 0 Then objMatchRuns.Add(IsolateSpan(objParagraph, objMatch.Index, objMatch.Length))
                Next
            Next
            If Not blnIsForward Then objMatchRuns.Reverse()

            For Each objRun As W.Run In objMatchRuns
                Dim objArgs As New ReplaceEvaluatorArgs(New Node(mobjDocument, objRun))
                If objEvaluator(Me, objArgs) = ReplaceAction.Replace Then
                    Dim strReplacement As String = objArgs.Replacement
                    If strReplacement Is Nothing Then strReplacement = ""
                    If strReplacement = "" Then
                        objRun.Remove()
                    Else
                        objRun.GetFirstChild(Of W.Text)().Text = strReplacement
                    End If
                End If
            Next
            Return objMatchRuns.Count
        End Function

        Private Function Paragraphs() As List(Of W.Paragraph)
            Dim objParagraphs As New List(Of W.Paragraph)
            For Each objRoot As OpenXmlElement In mobjDocument.StoryRoots()
                objParagraphs.AddRange(objRoot.Descendants(Of W.Paragraph)())
            Next
            Return objParagraphs
        End Function

        ''' <summary>The text elements of the paragraph itself (not of a text box inside it).</summary>
        Private Shared Function ParagraphTexts(ByVal objParagraph As W.Paragraph) As List(Of W.Text)
            Dim objTexts As New List(Of W.Text)
            For Each objText As W.Text In objParagraph.Descendants(Of W.Text)()
                If objText.Ancestors(Of W.Paragraph)().First() Is objParagraph Then objTexts.Add(objText)
            Next
            Return objTexts
        End Function

        Friend Shared Function ParagraphText(ByVal objParagraph As W.Paragraph) As String
            Dim objText As New System.Text.StringBuilder
            For Each objTextElement As W.Text In ParagraphTexts(objParagraph)
                objText.Append(objTextElement.Text)
            Next
            Return objText.ToString
        End Function

        ''' <summary>Replaces the characters intStart to intStart + intLength of the paragraph's
        ''' joined text by strNew, which takes the format of the run where the span starts.</summary>
        Private Shared Sub ReplaceSpan(ByVal objParagraph As W.Paragraph, ByVal intStart As Integer, ByVal intLength As Integer, ByVal strNew As String)
            Dim intPos As Integer = 0
            Dim intEnd As Integer = intStart + intLength

            For Each objText As W.Text In ParagraphTexts(objParagraph)
                Dim strText As String = objText.Text
                Dim intTextStart As Integer = intPos
                Dim intTextEnd As Integer = intPos + strText.Length
                intPos = intTextEnd
                If intTextEnd <= intStart Then Continue For
                If intTextStart >= intEnd Then Exit For

                Dim intCutFrom As Integer = System.Math.Max(intStart, intTextStart) - intTextStart
                Dim intCutTo As Integer = System.Math.Min(intEnd, intTextEnd) - intTextStart
                Dim strInsert As String = ""
                If intStart >= intTextStart Then strInsert = strNew
                objText.Text = strText.Substring(0, intCutFrom) & strInsert & strText.Substring(intCutTo)
                objText.Space = SpaceProcessingModeValues.Preserve
            Next
        End Sub

        ''' <summary>Puts the characters intStart to intStart + intLength of the paragraph's joined
        ''' text into a run of their own (format of the run where they start) and returns it.</summary>
        Private Shared Function IsolateSpan(ByVal objParagraph As W.Paragraph, ByVal intStart As Integer, ByVal intLength As Integer) As W.Run
            Dim strMatch As String = ParagraphText(objParagraph).Substring(intStart, intLength)
            Dim objFirstText As W.Text = Nothing
            Dim intOffset As Integer = 0
            Dim intPos As Integer = 0

            ' The text element where the span starts.
            For Each objText As W.Text In ParagraphTexts(objParagraph)
                If intStart >= intPos AndAlso intStart < intPos + objText.Text.Length Then
                    objFirstText = objText
                    intOffset = intStart - intPos
                    Exit For
                End If
                intPos += objText.Text.Length
            Next

            ' Split its run so that the span starts a run, then gather the span into that text.
            objFirstText = SplitRunAt(objFirstText, intOffset)
            ReplaceSpan(objParagraph, intStart, intLength, strMatch)
            ' Split off what follows the span in the same run.
            SplitRunAt(objFirstText, strMatch.Length)
            Return CType(objFirstText.Parent, W.Run)
        End Function

        ''' <summary>Splits the run of objText before character intOffset of objText, unless that is
        ''' already the start of the run, and returns the text element that now holds that character.</summary>
        Private Shared Function SplitRunAt(ByVal objText As W.Text, ByVal intOffset As Integer) As W.Text
            Dim objRun As W.Run = CType(objText.Parent, W.Run)
            Dim blnAtRunStart As Boolean = (intOffset = 0) AndAlso
                (objText.PreviousSibling() Is Nothing OrElse TypeOf objText.PreviousSibling() Is W.RunProperties)
            Dim blnAtRunEnd As Boolean = (intOffset = objText.Text.Length) AndAlso objText.NextSibling() Is Nothing

            If blnAtRunStart OrElse blnAtRunEnd Then Return objText

            Dim objNewRun As W.Run = CType(objRun.CloneNode(False), W.Run)
            If objRun.RunProperties IsNot Nothing Then objNewRun.AppendChild(objRun.RunProperties.CloneNode(True))
            Dim objNewText As New W.Text(objText.Text.Substring(intOffset))
            objNewText.Space = SpaceProcessingModeValues.Preserve
            objNewRun.AppendChild(objNewText)
            Dim objSibling As OpenXmlElement = objText.NextSibling()
            Do While objSibling IsNot Nothing
                Dim objNext As OpenXmlElement = objSibling.NextSibling()
                objSibling.Remove()
                objNewRun.AppendChild(objSibling)
                objSibling = objNext
            Loop
            objText.Text = objText.Text.Substring(0, intOffset)
            objText.Space = SpaceProcessingModeValues.Preserve
            objRun.InsertAfterSelf(objNewRun)
            Return objNewText
        End Function
    End Class

End Namespace
