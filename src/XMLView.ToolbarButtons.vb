' Handles the XMLView toolbar buttons: file actions, hover images and the schema tree's cut, copy,
' paste and properties buttons. A file button click climbs the control tree from the clicked
' button and late-binds a call on each ancestor in turn until one call returns without throwing;
' the button then gets its normal image back. Each button swaps between a normal image and a
' variant ending in 1 while the pointer is over it. Schema buttons act only when editMode is 1 and
' the tree's current selection passes a cast check; they then forward to a schema menu item or to
' ShowSchemaProperties.
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Drawing.Printing

Namespace FenlaRen
Partial Public Class XMLView
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

#Region "Global Events"

    ''' <summary>
    ''' Late-bound read of node.Annotation: returns True only when the read succeeds and yields
    ''' Nothing. If the read throws, for example because node is Nothing or has no Annotation
    ''' member, the result is False, the same as for an annotated node.
    ''' </summary>
    Private Function HasNoAnnotation(ByVal node As Object) As Boolean
        Try
            Dim annotation As XmlSchemaAnnotation = node.Annotation
            If annotation Is Nothing Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Searches upward for the first ancestor whose createNewFile call returns normally. The loop
    ''' ends only on such a success.
    ''' </summary>
    Private Sub NewXmlClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewXmlButton.Click
        Dim frmparent As Object = sender
        Do
            ' Moves up before the first attempt, so the call is never made on the button itself.
            frmparent = frmparent.parent
            Try
                ' An exception raised inside createNewFile is treated the same as a missing
                ' member, so the search moves on to the next ancestor. The same applies to the
                ' open, save and print handlers below.
                frmparent.createNewFile(1)
                Exit Do
            Catch ex As Exception
            End Try
        Loop
        ' Restores the normal image, because the click happens while the hover variant is showing
        ' and MouseLeave may not follow straight away.
        NewXmlButton.Image = _imageResources.StringImage(_imageResources.gifNewXML)
    End Sub
    ''' <summary>
    ''' The 1 variant is the hover image. NewXmlHoverLeave swaps it back.
    ''' </summary>
    Private Sub NewXmlHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewXmlButton.MouseEnter
        NewXmlButton.Image = _imageResources.StringImage(_imageResources.gifNewXML1)
    End Sub
    Private Sub NewXmlHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewXmlButton.MouseLeave
        NewXmlButton.Image = _imageResources.StringImage(_imageResources.gifNewXML)
    End Sub

    ''' <summary>
    ''' Same upward search as NewXmlClick, but passes 2 instead of 1 to createNewFile.
    ''' </summary>
    Private Sub NewXsdClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewXsdButton.Click
        Dim frmparent As Object = sender
        Do
            frmparent = frmparent.parent
            Try
                frmparent.createNewFile(2)
                Exit Do
            Catch ex As Exception
            End Try
        Loop
        NewXsdButton.Image = _imageResources.StringImage(_imageResources.gifNewXSD)
    End Sub
    Private Sub NewXsdHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewXsdButton.MouseEnter
        NewXsdButton.Image = _imageResources.StringImage(_imageResources.gifNewXSD1)
    End Sub
    Private Sub NewXsdHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewXsdButton.MouseLeave
        NewXsdButton.Image = _imageResources.StringImage(_imageResources.gifNewXSD)
    End Sub

    ''' <summary>
    ''' Same upward search, calling OpenFile with no argument.
    ''' </summary>
    Private Sub OpenClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim frmparent As Object = sender
        Do
            frmparent = frmparent.parent
            Try
                frmparent.OpenFile()
                Exit Do
            Catch ex As Exception
            End Try
        Loop
        btnOpen.Image = _imageResources.StringImage(_imageResources.gifOpen)
    End Sub
    Private Sub OpenHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.MouseEnter
        btnOpen.Image = _imageResources.StringImage(_imageResources.gifOpen1)
    End Sub
    Private Sub OpenHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.MouseLeave
        btnOpen.Image = _imageResources.StringImage(_imageResources.gifOpen)
    End Sub

    ''' <summary>
    ''' Same upward search, calling SaveFile.
    ''' </summary>
    Private Sub SaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim frmparent As Object = sender
        Do
            frmparent = frmparent.parent
            Try
                frmparent.SaveFile()
                Exit Do
            Catch ex As Exception
            End Try
        Loop
        btnSave.Image = _imageResources.StringImage(_imageResources.gifSave)
    End Sub
    Private Sub SaveHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.MouseEnter
        btnSave.Image = _imageResources.StringImage(_imageResources.gifSave1)
    End Sub
    Private Sub SaveHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.MouseLeave
        btnSave.Image = _imageResources.StringImage(_imageResources.gifSave)
    End Sub

    ''' <summary>
    ''' Same upward search, calling PrintDocument.
    ''' </summary>
    Private Sub PrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim frmparent As Object = sender
        Do
            frmparent = frmparent.parent
            Try
                frmparent.PrintDocument()
                Exit Do
            Catch ex As Exception
            End Try
        Loop
        btnPrint.Image = _imageResources.StringImage(_imageResources.gifPrint)
    End Sub
    Private Sub PrintHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.MouseEnter
        btnPrint.Image = _imageResources.StringImage(_imageResources.gifPrint1)
    End Sub
    Private Sub PrintHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.MouseLeave
        btnPrint.Image = _imageResources.StringImage(_imageResources.gifPrint)
    End Sub

    ''' <summary>
    ''' Does nothing unless editMode is 1. Any failure in the Try, including one from the menu
    ''' handler itself, is swallowed and leaves the image unchanged.
    ''' </summary>
    Private Sub SchemaCutClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmCut.Click
        If editMode = 1 Then
            Try
                ' SchmObj is never read again; the assignment works as a guard. It throws when no
                ' node is selected, or when the node's Tag is not an XmlSchemaObject. Either
                ' exception skips the rest of the Try.
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                ' Forwards to the menu item's Click handler, so the toolbar and the menu share one
                ' cut path.
                MenuSchmCut.PerformClick()
                btnSchmCut.Image = _imageResources.StringImage(_imageResources.gifCut)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaCutHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmCut.MouseEnter
        ' Focus moves to tvSchema before the editMode check, so it moves in every mode whenever
        ' _schemaTreeFocused is False.
        If Not _schemaTreeFocused Then tvSchema.Focus()
        If editMode = 1 Then
            Try
                ' The hover image appears only when the selection passes the same guard as the
                ' click, so the highlight shows whether a click would act.
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmCut.Image = _imageResources.StringImage(_imageResources.gifCut1)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaCutHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmCut.MouseLeave
        ' Under the same guard, the normal image is restored only if a valid selection still
        ' exists.
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmCut.Image = _imageResources.StringImage(_imageResources.gifCut)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub SchemaCopyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmCopy.Click
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                ' Forwards to the copy menu item's handler, under the same guard as
                ' SchemaCutClick.
                MenuSchmCopy.PerformClick()
                btnSchmCopy.Image = _imageResources.StringImage(_imageResources.gifCopy)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaCopyHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmCopy.MouseEnter
        If Not _schemaTreeFocused Then tvSchema.Focus()
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmCopy.Image = _imageResources.StringImage(_imageResources.gifCopy1)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaCopyHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmCopy.MouseLeave
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmCopy.Image = _imageResources.StringImage(_imageResources.gifCopy)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub SchemaPasteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmPaste.Click
        ' And is not short-circuiting in VB, so clipboard.Length is read even when editMode is not
        ' 1.
        If editMode = 1 And clipboard.Length > 0 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                MenuSchmPaste.PerformClick()
                btnSchmPaste.Image = _imageResources.StringImage(_imageResources.gifPaste)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaPasteHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmPaste.MouseEnter
        If Not _schemaTreeFocused Then tvSchema.Focus()
        ' The paste highlight needs a non-empty clipboard, as the click does.
        If editMode = 1 And clipboard.Length > 0 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmPaste.Image = _imageResources.StringImage(_imageResources.gifPaste1)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaPasteHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmPaste.MouseLeave
        ' Unlike the enter handler, this one ignores the clipboard. The normal image therefore
        ' comes back even if the clipboard emptied while the pointer was over the button.
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmPaste.Image = _imageResources.StringImage(_imageResources.gifPaste)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Calls ShowSchemaProperties directly rather than through a menu item. Unlike the other schema
    ''' clicks, it does not reset the button image.
    ''' </summary>
    Private Sub SchemaPropertiesClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmPrprt.Click
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                ' Mono's SendKeys sends to the form's ActiveControl, the view itself, not tvSchema.
                ShowSchemaProperties()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaPropertiesHoverEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmPrprt.MouseEnter
        If Not _schemaTreeFocused Then tvSchema.Focus()
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                ' The properties button uses the PrprtGif1 and PrprtGif0 pair instead of the gif…1
                ' naming used by the other buttons.
                btnSchmPrprt.Image = _imageResources.StringImage(_imageResources.PrprtGif1)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub SchemaPropertiesHoverLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSchmPrprt.MouseLeave
        If editMode = 1 Then
            Try
                Dim SchmObj As XmlSchemaObject = tvSchema.SelectedNode.Tag
                btnSchmPrprt.Image = _imageResources.StringImage(_imageResources.PrprtGif0)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

End Class
End Namespace
