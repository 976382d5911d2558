' Stand-in for the report library (Aspose.Words): the document builder that the report
' evaluators use to put a table or an image where a tag was, written from the program's callers.
' The document work is handed on to DocumentFormat.OpenXml.
Imports System.IO
Imports System.Linq
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

Namespace Aspose.Words

    ' 0 in each enum is what a builder has before the code sets anything: the Word default.

    Public Enum HeightRule
        Exactly = 1
    End Enum

    Public Enum RowAlignment
        Left = 0
    End Enum

    Public Enum CellVerticalAlignment
        Center = 1
    End Enum

    Public Enum TextOrientation
        Horizontal = 0
    End Enum

    ''' <summary>Font of the text the builder writes. Size in points; 0 keeps the template's.</summary>
    Public Class Font
        Public Size As Double
    End Class

    ''' <summary>Format of the rows the builder starts. Height in points; 0 lets Word size the row.</summary>
    Public Class RowFormat
        Public Height As Double
        Public HeightRule As HeightRule
        ''' <summary>
        ''' Alignment is never read by InsertCell or any other member, so rows keep Word's default
        ''' alignment, unlike Aspose.Words, where it aligns the row.
        ''' </summary>
        Public Alignment As RowAlignment
    End Class

    ''' <summary>Format of the cells the builder inserts. Width in points.</summary>
    Public Class CellFormat
        Public VerticalAlignment As CellVerticalAlignment
        ''' <summary>
        ''' Orientation is kept but never written into the cell properties, unlike Aspose.Words,
        ''' where it sets the direction of the cell's text.
        ''' </summary>
        Public Orientation As TextOrientation
        Public Width As Double
    End Class

    ''' <summary>Writes tables and images into a document at the node it was moved to.</summary>
    Public Class DocumentBuilder
        Private Const cintTwipsPerPoint As Integer = 20
        Private Const cintEmuPerPoint As Integer = 12700

        Private mobjDocument As Document
        Private mobjCursor As W.Run
        Private mobjTable As W.Table
        Private mobjRow As W.TableRow
        Private mobjCell As W.TableCell
        Private mobjParagraph As W.Paragraph
        Private mblnParagraphEnded As Boolean
        Private mobjFont As New Font
        Private mobjRowFormat As New RowFormat
        Private mobjCellFormat As New CellFormat

        Public Sub New(ByVal objDocument As Document)
            mobjDocument = objDocument
        End Sub

        Public ReadOnly Property Font() As Font
            Get
                Return mobjFont
            End Get
        End Property

        Public ReadOnly Property RowFormat() As RowFormat
            Get
                Return mobjRowFormat
            End Get
        End Property

        Public ReadOnly Property CellFormat() As CellFormat
            Get
                Return mobjCellFormat
            End Get
        End Property

        ''' <summary>What the builder writes next goes just before objNode.</summary>
        Public Sub MoveTo(ByVal objNode As Node)
            mobjCursor = objNode.Element
        End Sub

        ''' <summary>Starts a table before the paragraph of the cursor; text before the cursor in that
        ''' paragraph stays in a paragraph of its own above the table.</summary>
        Public Sub StartTable()
            Dim objParagraph As W.Paragraph = mobjCursor.Ancestors(Of W.Paragraph)().First()
            Dim objBefore As New W.Paragraph
            Dim objChild As OpenXmlElement = mobjCursor

            Do While objChild.Parent IsNot objParagraph
                objChild = objChild.Parent
            Loop
            If objParagraph.ParagraphProperties IsNot Nothing Then objBefore.AppendChild(objParagraph.ParagraphProperties.CloneNode(True))
            Dim objSibling As OpenXmlElement = objParagraph.FirstChild
            Do While objSibling IsNot objChild
                Dim objNext As OpenXmlElement = objSibling.NextSibling()
                If Not TypeOf objSibling Is W.ParagraphProperties Then
                    objSibling.Remove()
                    objBefore.AppendChild(objSibling)
                End If
                objSibling = objNext
            Loop
            If Range.ParagraphText(objBefore) <> "" OrElse objBefore.Descendants(Of W.Drawing)().Any() Then
                objParagraph.InsertBeforeSelf(objBefore)
            Else
                ' Nothing visible before the cursor: put those elements back.
                For Each objElement As OpenXmlElement In objBefore.ChildElements.ToList()
                    If Not TypeOf objElement Is W.ParagraphProperties Then
                        objElement.Remove()
                        objChild.InsertBeforeSelf(objElement)
                    End If
                Next
            End If

            mobjTable = New W.Table(
                New W.TableProperties(
                    New W.TableWidth() With {.Width = "0", .Type = W.TableWidthUnitValues.Auto},
                    New W.TableBorders(
                        New W.TopBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                        New W.LeftBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                        New W.BottomBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                        New W.RightBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                        New W.InsideHorizontalBorder() With {.Val = W.BorderValues.Single, .Size = 4UI},
                        New W.InsideVerticalBorder() With {.Val = W.BorderValues.Single, .Size = 4UI})),
                New W.TableGrid())
            objParagraph.InsertBeforeSelf(mobjTable)
        End Sub

        ''' <summary>Adds a cell to the current row (starting a row if needed) with the current formats.</summary>
        Public Sub InsertCell()
            If mobjRow Is Nothing Then
                Dim objRowProperties As New W.TableRowProperties
                If mobjRowFormat.Height > 0 Then
                    Dim objHeight As New W.TableRowHeight() With {.Val = CUInt(System.Math.Round(mobjRowFormat.Height * cintTwipsPerPoint))}
                    If mobjRowFormat.HeightRule = HeightRule.Exactly Then objHeight.HeightType = W.HeightRuleValues.Exact
                    objRowProperties.AppendChild(objHeight)
                End If
                mobjRow = New W.TableRow(objRowProperties)
                mobjTable.AppendChild(mobjRow)
            End If

            Dim objCellProperties As New W.TableCellProperties
            If mobjCellFormat.Width > 0 Then
                objCellProperties.AppendChild(New W.TableCellWidth() With {.Width = CStr(CInt(mobjCellFormat.Width * cintTwipsPerPoint)), .Type = W.TableWidthUnitValues.Dxa})
            End If
            If mobjCellFormat.VerticalAlignment = CellVerticalAlignment.Center Then
                objCellProperties.AppendChild(New W.TableCellVerticalAlignment() With {.Val = W.TableVerticalAlignmentValues.Center})
            End If
            mobjParagraph = New W.Paragraph
            mblnParagraphEnded = False
            mobjCell = New W.TableCell(objCellProperties, mobjParagraph)
            mobjRow.AppendChild(mobjCell)
        End Sub

        ''' <summary>Writes strText and ends the paragraph: in the current cell, or before the cursor.</summary>
        Public Sub Writeln(ByVal strText As String)
            ' Outside a table, the text becomes a whole new paragraph before the cursor's
            ' paragraph, unlike Aspose.Words, which writes at the cursor itself and breaks the
            ' paragraph there.
            If mobjCell Is Nothing Then
                mobjParagraph = New W.Paragraph
                mobjCursor.Ancestors(Of W.Paragraph)().First().InsertBeforeSelf(mobjParagraph)
            ElseIf mblnParagraphEnded Then
                mobjParagraph = mobjCell.AppendChild(New W.Paragraph)
            End If

            Dim objRun As New W.Run
            If mobjFont.Size > 0 Then
                objRun.AppendChild(New W.RunProperties(New W.FontSize() With {.Val = CStr(CInt(mobjFont.Size * 2))}))
            End If
            objRun.AppendChild(New W.Text(If(strText, "")) With {.Space = SpaceProcessingModeValues.Preserve})
            mobjParagraph.AppendChild(objRun)
            mblnParagraphEnded = True
        End Sub

        ''' <summary>
        ''' This returns nothing, unlike Aspose.Words, whose EndRow returns the finished Row;
        ''' EndTable and InsertImage likewise return nothing here, where Aspose.Words returns the
        ''' Table and the inserted Shape.
        ''' </summary>
        Public Sub EndRow()
            mobjRow = Nothing
            mobjCell = Nothing
        End Sub

        ''' <summary>Ends the table and gives it its grid: one column per cell of its widest row.</summary>
        Public Sub EndTable()
            Dim objGrid As W.TableGrid = mobjTable.GetFirstChild(Of W.TableGrid)()
            Dim objWidestRow As W.TableRow = Nothing

            For Each objRow As W.TableRow In mobjTable.Elements(Of W.TableRow)()
                If objWidestRow Is Nothing OrElse objRow.Elements(Of W.TableCell)().Count() > objWidestRow.Elements(Of W.TableCell)().Count() Then objWidestRow = objRow
            Next
            If objWidestRow IsNot Nothing Then
                For Each objCell As W.TableCell In objWidestRow.Elements(Of W.TableCell)()
                    Dim objGridColumn As New W.GridColumn
                    Dim objWidth As W.TableCellWidth = objCell.TableCellProperties.TableCellWidth
                    If objWidth IsNot Nothing Then objGridColumn.Width = objWidth.Width
                    objGrid.AppendChild(objGridColumn)
                Next
            End If
            mobjTable = Nothing
            mobjRow = Nothing
            mobjCell = Nothing
        End Sub

        ''' <summary>Inserts the image file before the cursor, dblWidth x dblHeight points, in line with the text.</summary>
        Public Sub InsertImage(ByVal strFileName As String, ByVal dblWidth As Double, ByVal dblHeight As Double)
            Dim objPart As OpenXmlPart = mobjCursor.Ancestors(Of OpenXmlPartRootElement)().First().OpenXmlPart
            Dim objType As PartTypeInfo
            Dim objImagePart As ImagePart
            Dim lngWidth As Long = CLng(System.Math.Round(dblWidth * cintEmuPerPoint))
            Dim lngHeight As Long = CLng(System.Math.Round(dblHeight * cintEmuPerPoint))
            Dim lngId As Long = 0

            ' The image type is chosen by the file extension alone, and any other extension is
            ' taken as GIF, whereas Aspose.Words reads the format from the image data itself.
            Select Case LCase(Path.GetExtension(strFileName))
                Case ".png" : objType = ImagePartType.Png
                Case ".jpg", ".jpeg" : objType = ImagePartType.Jpeg
                Case ".bmp" : objType = ImagePartType.Bmp
                Case Else : objType = ImagePartType.Gif
            End Select
            If TypeOf objPart Is HeaderPart Then
                objImagePart = CType(objPart, HeaderPart).AddImagePart(objType)
            ElseIf TypeOf objPart Is FooterPart Then
                objImagePart = CType(objPart, FooterPart).AddImagePart(objType)
            Else
                objImagePart = mobjDocument.Package.MainDocumentPart.AddImagePart(objType)
                objPart = mobjDocument.Package.MainDocumentPart
            End If
            Using objStream As FileStream = File.OpenRead(strFileName)
                objImagePart.FeedData(objStream)
            End Using

            ' Drawing ids are unique in the document.
            For Each objPartRoot As OpenXmlElement In mobjDocument.StoryRoots()
                For Each objProperties As DW.DocProperties In objPartRoot.Descendants(Of DW.DocProperties)()
                    If objProperties.Id IsNot Nothing Then lngId = System.Math.Max(lngId, CLng(objProperties.Id.Value))
                Next
            Next
            lngId += 1

            Dim objInline As New DW.Inline(
                New DW.Extent() With {.Cx = lngWidth, .Cy = lngHeight},
                New DW.EffectExtent() With {.LeftEdge = 0L, .TopEdge = 0L, .RightEdge = 0L, .BottomEdge = 0L},
                New DW.DocProperties() With {.Id = CUInt(lngId), .Name = "Picture " & lngId},
                New DW.NonVisualGraphicFrameDrawingProperties(New A.GraphicFrameLocks() With {.NoChangeAspect = True}),
                New A.Graphic(
                    New A.GraphicData(
                        New PIC.Picture(
                            New PIC.NonVisualPictureProperties(
                                New PIC.NonVisualDrawingProperties() With {.Id = 0UI, .Name = Path.GetFileName(strFileName)},
                                New PIC.NonVisualPictureDrawingProperties()),
                            New PIC.BlipFill(
                                New A.Blip() With {.Embed = objPart.GetIdOfPart(objImagePart)},
                                New A.Stretch(New A.FillRectangle())),
                            New PIC.ShapeProperties(
                                New A.Transform2D(
                                    New A.Offset() With {.X = 0L, .Y = 0L},
                                    New A.Extents() With {.Cx = lngWidth, .Cy = lngHeight}),
                                New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}))
                    ) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"})
            ) With {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI}

            mobjCursor.InsertBeforeSelf(New W.Run(New W.Drawing(objInline)))
        End Sub
    End Class

End Namespace
