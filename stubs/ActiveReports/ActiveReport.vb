' Stand-in for the commercial report engine DataDynamics ActiveReports, written from MV0492's calls:
' it lays a report's sections out on pages as lines of text, with no printer, image, viewer or export.
Imports DataDynamics.ActiveReports.Document

Public Class ActiveReport

    Public Class FetchEventArgs
        Inherits EventArgs
        Public EOF As Boolean
    End Class

    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Sections As New Dictionary(Of String, Section)
    Public ReadOnly Fields As New FieldCollection
    Public ReadOnly Document As New Document.Document
    Private msngBody As Single      'the page's height less its margins
    Private msngUsed As Single      'how much of it the current page has filled

    ''' <summary>Builds the sections and controls from the layout (.rpx) embedded in t's assembly.</summary>
    Public Sub LoadLayout(ByVal t As Type, ByVal name As String)
        Dim xRoot = XDocument.Load(t.Assembly.GetManifestResourceStream(name)).Root
        msngBody = Val(xRoot.@PageHeight) - Val(xRoot.@TopMargin) - Val(xRoot.@BottomMargin)
        For Each xSection In xRoot.Elements
            Dim s As Section = Create(xSection)
            s.Height = Val(xSection.@Height)
            Sections.Add(xSection.Name.LocalName, s)
            For Each x In xSection.Elements
                Dim c As ARControl = Create(x)
                c.Text = x.@Text
                c.Left = Val(x.@Left)
                c.Top = Val(x.@Top)
                c.DataField = x.@DataField
                If x.@SummaryType <> "" Then
                    CType(c, TextBox).SummaryType = [Enum].Parse(GetType(SummaryType), x.@SummaryType)
                    CType(c, TextBox).SummaryRunning = [Enum].Parse(GetType(SummaryRunning), If(x.@SummaryRunning, "None"))
                End If
                s.Controls.Add(c)
            Next
        Next
    End Sub

    Private Shared Function Create(ByVal x As XElement) As Object
        Return Activator.CreateInstance(Type.GetType(GetType(Section).Namespace & "." & x.Name.LocalName, True))
    End Function

    ''' <summary>Fetches the rows and prints them on pages, each between its page header and footer.</summary>
    Public Sub Run()
        Dim dt = Sections("Detail"), pf = Sections("PageFooter")
        ' Only DataInitialize and FetchData are raised here. ActiveReports also raises events such
        ' as ReportStart and ReportEnd around a run.
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        NewPage()
        Do
            Dim e As New FetchEventArgs
            RaiseEvent FetchData(Me, e)
            If e.EOF Then Exit Do
            Bind(dt)
            If dt.Visible AndAlso msngUsed + dt.Height > msngBody - pf.Height Then
                Print(pf)
                NewPage()
            End If
            dt.OnFormat()
            If dt.Visible Then Print(dt, False)
        Loop
        Print(pf)
        For Each p In Document.Pages
            For Each s In p.Sections
                For Each tb In s.Controls.OfType(Of TextBox)()
                    If tb.SummaryType = SummaryType.PageCount AndAlso tb.SummaryRunning <> SummaryRunning.All Then tb.Text = Document.Pages.Count
                Next
            Next
        Next
    End Sub

    Private Sub NewPage()
        Document.Pages.Add(New Page)
        msngUsed = 0
        Print(Sections("PageHeader"))
    End Sub

    Private Sub Bind(ByVal s As Section)
        For Each c In s.Controls
            If c.DataField <> "" Then c.Text = Fields(c.DataField).Value
        Next
    End Sub

    ''' <summary>Puts the section on the current page, formatting and binding it first where asked.</summary>
    Private Sub Print(ByVal s As Section, Optional ByVal blnFormat As Boolean = True)
        If blnFormat Then
            s.OnFormat()
            Bind(s)
        End If
        For Each tb In s.Controls.OfType(Of TextBox)()
            If tb.SummaryType = SummaryType.PageCount Then tb.Text = Document.Pages.Count
        Next
        ' Line controls are left out of the printed section here, while ActiveReports draws them
        ' on the page.
        Document.Pages.Last.Sections.Add(New PrintedSection With {.Name = s.GetType.Name, .BackColor = s.BackColor,
            .Controls = (From c In s.Controls Where c.Visible AndAlso Not TypeOf c Is Line Select c.Clone).ToList})
        If s.mstrBookmark IsNot Nothing Then
            Document.Bookmarks.Add(New Bookmark With {.Levels = s.mstrBookmark.Split("\"c), .PageNumber = Document.Pages.Count})
        End If
        msngUsed += s.Height
    End Sub

End Class

Public Class FieldCollection
    Inherits Dictionary(Of String, Field)

    Public Overloads Sub Add(ByVal name As String)
        Add(name, New Field)
    End Sub
End Class

Public Class Field
    Public Value As Object
End Class

Public Class Section
    Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
    Public ReadOnly Controls As New List(Of ARControl)
    Public Visible As Boolean = True
    Public BackColor As Drawing.Color
    Public Height As Single
    Friend mstrBookmark As String

    Public Sub AddBookmark(ByVal text As String)
        mstrBookmark = text
    End Sub

    ''' <summary>Raises Format; a bookmark of an earlier format is dropped.</summary>
    Friend Sub OnFormat()
        mstrBookmark = Nothing
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class PageHeader : Inherits Section : End Class
Public Class Detail : Inherits Section : End Class
Public Class PageFooter : Inherits Section : End Class

Public Class ARControl
    Public Text As String
    Public Left As Single           'inches
    Public Top As Single
    Public Visible As Boolean = True
    Public DataField As String

    Friend Function Clone() As ARControl
        Return MemberwiseClone()
    End Function
End Class

Public Class TextBox
    Inherits ARControl
    Public SummaryType As SummaryType
    Public SummaryRunning As SummaryRunning
End Class

Public Class Label : Inherits ARControl : End Class
Public Class Line : Inherits ARControl : End Class

Public Enum SummaryType
    None
    PageCount
End Enum

Public Enum SummaryRunning
    None
    All
End Enum

Namespace Document

    Public Class Document
        Public ReadOnly Pages As New List(Of Page)
        Public ReadOnly Bookmarks As New List(Of Bookmark)
    End Class

    Public Class Page
        Public ReadOnly Sections As New List(Of PrintedSection)
    End Class

    Public Class PrintedSection
        Public Name As String
        Public BackColor As Drawing.Color
        Friend Controls As List(Of ARControl)

        ''' <summary>The text: a line for each Top, its controls ordered by Left.</summary>
        Public ReadOnly Property Lines As String()
            Get
                Return (From c In Controls Group By c.Top Into g = Group Order By Top
                        Select String.Join(" ", From x In g Order By x.Left Select x.Text)).ToArray
            End Get
        End Property
    End Class

    Public Class Bookmark
        Public Levels As String()
        Public PageNumber As Integer
    End Class

End Namespace
