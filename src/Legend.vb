Namespace FenlaRen
Partial Public Class Legend

    ''' <summary>
    ''' Shared, so one list serves every Legend instance and lives for the whole run of the program.
    ''' It is created once, before the class's shared members are first used.
    ''' </summary>
    Shared SchGIFArray As New ArrayList
    ''' <summary>
    ''' Per-form field. Each Legend gets its own ImagingVariables from the constructor, and nothing
    ''' in this class assigns it again, so it stays set for the form's lifetime.
    ''' </summary>
    Dim SchGifOBJ As ImagingVariables

    ''' <summary>
    ''' The designer code takes the entries' images from SchGifOBJ, so it is made first.
    ''' </summary>
    Public Sub New()
        ' Visual Basic requires an explicit base constructor call to be the first statement, so
        ' the assignment below cannot move above it.
        MyBase.New()
        SchGifOBJ = New ImagingVariables
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Button1's DialogResult is None, so this handler is what closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' If the form was shown with ShowDialog, Close only hides it and sets DialogResult to
        ' Cancel, so the caller still owns the form and must dispose it. If it was shown with
        ' Show, Close disposes it.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Every entry below follows this pattern: open the topic's web page, and only if that throws,
    ''' open the same topic in local help. The entries are Buttons, so each handler hooks Click
    ''' rather than LinkClicked.
    ''' </summary>
    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        ' The fallback runs only when Process.Start itself throws. Once the browser has launched,
        ' a page that fails to load there goes undetected, and the local help does not open.
        Try
            ' A URL passed to Process.Start goes through the shell to the default browser. It
            ' throws when no handler is registered, which sends control to the local help.
            Process.Start("http://www.xsd-help.example/hxf_schema.htm")
        Catch ex As Exception
            ' The inner Try swallows any failure of the local help as well, so a click never
            ' raises. A help viewer that cannot start is reported by Activate itself.
            Try
                ' A new HelpSystem is built on every fallback, so no help state carries over
                ' between clicks or between entries.
                Dim HelpSys As New HelpSystem
                ' The key passed to Activate is the entry's topic name, not the page file name.
                HelpSys.Activate("Schema")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as LinkLabel1. Because ex is never read, any exception type from Process.Start
    ''' selects the local topic Attribute, not only a missing URL handler.
    ''' </summary>
    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_attribute.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Attribute")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' The web page name is the help key in lower case with an hxf_ prefix and an .htm suffix, here
    ''' Element and hxf_element.htm. Every entry in this class keeps that pairing.
    ''' </summary>
    Private Sub LinkLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel3.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_element.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Element")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' This method is bound only by Handles LinkLabel10.Click. The order of methods here and the
    ''' numbering of the controls therefore have no effect on which topic a control opens;
    ''' LinkLabel10 opens ComplexType.
    ''' </summary>
    Private Sub LinkLabel10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel10.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_complextype.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("ComplexType")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' The page name and the help key are separate literals; for example, SimpleType is paired by
    ''' hand with hxf_simpletype.htm. Renaming a topic means editing both strings to keep them
    ''' matched.
    ''' </summary>
    Private Sub LinkLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel5.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_simpletype.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("SimpleType")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Nothing here tracks an earlier launch. A second click issues another Process.Start, so the
    ''' page opens again each time.
    ''' </summary>
    Private Sub LinkLabel11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel11.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_sequence.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Sequence")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' The Process returned by Start is discarded and not waited on. The handler returns at once
    ''' and the Legend stays responsive while the browser runs on its own.
    ''' </summary>
    Private Sub LinkLabel13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel13.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_choice.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Choice")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' After either branch the Legend stays open behind the browser or help window. Only Button1
    ''' closes it.
    ''' </summary>
    Private Sub LinkLabel14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel14.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_all.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("All")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' The inner bare Catch covers the HelpSystem constructor as well as Activate. A failure in
    ''' either one ends the click silently.
    ''' </summary>
    Private Sub LinkLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel6.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_restriction.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Restriction")
            Catch
            End Try
        End Try
    End Sub
    Private Sub LinkLabel8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel8.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_union.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Union")
            Catch
            End Try
        End Try
    End Sub
    Private Sub LinkLabel9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel9.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_list.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("List")
            Catch
            End Try
        End Try
    End Sub
    Private Sub LinkLabel7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel7.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_facet.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Facet")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Any and AnyAttribute are separate controls, LinkLabel12 and LinkLabel15, each with its own
    ''' page and key. Editing one does not affect the other.
    ''' </summary>
    Private Sub LinkLabel12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel12.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_any.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Any")
            Catch
            End Try
        End Try
    End Sub
    Private Sub LinkLabel15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel15.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_anyattribute.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("AnyAttribute")
            Catch
            End Try
        End Try
    End Sub
    Private Sub LinkLabel16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel16.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_group.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("group")
            Catch
            End Try
        End Try
    End Sub
    Private Sub LinkLabel17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel17.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_attributegroup.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("AttributeGroup")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' The outer Catch is the only route to the local topic. With a working default browser,
    ''' Annotation opens on the web every time and local help is never consulted.
    ''' </summary>
    Private Sub LinkLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel4.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_annotation.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Annotation")
            Catch
            End Try
        End Try
    End Sub

    Private Sub LinkLabel18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel18.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_documentation.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("Documentation")
            Catch
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Adding an entry needs a control, a handler with its own Handles clause, a page name and a
    ''' help key. Nothing else in this class has to be registered.
    ''' </summary>
    Private Sub LinkLabel19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel19.Click
        Try
            Process.Start("http://www.xsd-help.example/hxf_appinfo.htm")
        Catch ex As Exception
            Try
                Dim HelpSys As New HelpSystem
                HelpSys.Activate("AppInfo")
            Catch
            End Try
        End Try
    End Sub

End Class
End Namespace
