' Stand-in for the reporting library's section report, which no registry here serves: only the
' members that the site calls. Run lays the report out on one page; there is no data source, no
' style engine and no image.
Imports System.ComponentModel
Imports GrapeCity.ActiveReports.SectionReportModel

Namespace GrapeCity.ActiveReports

    Public Class SectionReport
        Inherits Component
        Implements ISupportInitialize

        Public Property MasterReport As Boolean
        Public ReadOnly Property PageSettings As New PageSettings()
        Public ReadOnly Property Sections As New List(Of Section)()
        Public ReadOnly Property StyleSheet As New List(Of DDCssLib.StyleSheetRule)()
        Public ReadOnly Property Document As New SectionDocument()

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Lays the report out anew on one page of the paper size: each section's controls in the
        ''' order the sections were added (page header, detail once, page footer), each section
        ''' below the one before and as tall as its lowest control reaches.
        ''' </summary>
        Public Sub Run(ByVal syncDocument As Boolean)
            Dim page As New Page With {.Width = PageSettings.PaperWidth, .Height = PageSettings.PaperHeight}
            Dim sectionTop As Single = 0
            For Each section As Section In Sections
                Dim sectionHeight As Single = 0
                For Each control As ARControl In section.Controls
                    page.Items.Add(New PageText With {.Left = control.Left, .Top = sectionTop + control.Top,
                                   .Width = control.Width, .Height = control.Height, .Text = control.Text})
                    sectionHeight = Math.Max(sectionHeight, control.Top + control.Height)
                Next
                sectionTop += sectionHeight
            Next
            Document.Pages.Clear()
            Document.Pages.Add(page)
        End Sub
    End Class

    Public Class PageSettings
        ''' <summary>In inches.</summary>
        Public Property PaperWidth As Single
        ''' <summary>In inches.</summary>
        Public Property PaperHeight As Single
    End Class

    ''' <summary>The pages that the last Run laid out.</summary>
    Public Class SectionDocument
        Public ReadOnly Property Pages As New List(Of Page)()
    End Class

    ''' <summary>A page of Width by Height inches.</summary>
    Public Class Page
        Public Property Width As Single
        Public Property Height As Single
        Public ReadOnly Property Items As New List(Of PageText)()
    End Class

    ''' <summary>A control's text placed on a page, in inches from the page's top left corner.</summary>
    Public Class PageText
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Text As String
    End Class

End Namespace

Namespace GrapeCity.ActiveReports.SectionReportModel

    Public MustInherit Class Section
        Public Property Name As String
        Public ReadOnly Property Controls As New List(Of ARControl)()
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    ''' <summary>A control of a section; its place and size are in inches from the section's top left corner.</summary>
    Public MustInherit Class ARControl
        Implements ISupportInitialize

        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Text As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TextBox
        Inherits ARControl
    End Class

End Namespace

Namespace DDCssLib

    ''' <summary>A named style and the style it is based on; the stand-in applies no style, so it keeps none.</summary>
    Public Class StyleSheetRule
        Public Sub New(ByVal definition As String, ByVal name As String, Optional ByVal baseName As String = Nothing)
        End Sub
    End Class

End Namespace
