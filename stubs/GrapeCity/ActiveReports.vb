' Stand-in for GrapeCity ActiveReports (GrapeCity.ActiveReports), written for this project.
' For now only what H0407MH needs to compile and create a report: a section report with a data
' source and a document, and a viewer control showing a document. Run lays out no pages yet.
Namespace Global.GrapeCity.ActiveReports

    ''' <summary>Base class of the program's reports.</summary>
    Public Class SectionReport
        Inherits System.ComponentModel.Component

        Public Property DataSource As Object
        Public ReadOnly Property Document As New Global.GrapeCity.ActiveReports.Document.SectionDocument

        ''' <summary>Builds the document from DataSource (no page layout in this stand-in yet).</summary>
        Public Sub Run()
        End Sub
    End Class

End Namespace

Namespace Global.GrapeCity.ActiveReports.Document

    ''' <summary>The output of a report run, shown by a Viewer.</summary>
    Public Class SectionDocument
        Public ReadOnly Property Printer As New Printer
    End Class

    ''' <summary>The print settings of a document.</summary>
    Public Class Printer
        Public Property Landscape As Boolean
    End Class

End Namespace

Namespace Global.GrapeCity.ActiveReports.Viewer.Win

    ''' <summary>A control showing a report document.</summary>
    Public Class Viewer
        Inherits Control

        Public Property Document As Global.GrapeCity.ActiveReports.Document.SectionDocument
    End Class

End Namespace
