' DataDynamics ActiveReports の代替（スタブ）: 帳票エンジンの代わりに、レイアウト(.rpx)を読み、
' DataInitialize と FetchData を呼び、グループ・小計・バインドを行って、印刷した各セクションを Document に残す。
' 描画、フォント、改ページ、ビューア、プリンタ、エクスポートは行わない（1 ページとして扱う）。
Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Class ARControl
        Public Name As String
        Public Text As String = ""
        Public DataField As String = ""
        Public Visible As Boolean = True
        Public Left As Single
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class Line
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        ''' <summary>
        ''' Run never reads this, so each SubTotal resets at its SummaryGroup header. In
        ''' ActiveReports, Group and All keep the total running across groups or the whole report.
        ''' </summary>
        Public SummaryRunning As SummaryRunning
        Public SummaryType As String = ""
        Public SummaryGroup As String = ""
        Public OutputFormat As String = ""
        Friend decSum As Decimal
    End Class

    Public Class Section
        Public Name As String
        Public DataField As String = ""
        Public BackColor As Color
        Public ReadOnly Controls As New List(Of ARControl)
        Public Event Format As EventHandler
        Friend Report As ActiveReport

        ''' <summary>
        ''' Keeps only the raw text. ActiveReports also records the page and treats each backslash
        ''' as a step into a nested bookmark level.
        ''' </summary>
        Public Sub AddBookmark(ByVal strText As String)
            Report.Document.Bookmarks.Add(strText)
        End Sub

        Friend Sub RaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class GroupHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class GroupFooter
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class Field
        Public Value As Object
    End Class

    Public Class FieldCollection
        Inherits Dictionary(Of String, Field)

        Public Overloads Sub Add(ByVal strName As String)
            Add(strName, New Field)
        End Sub
    End Class

    Public Class SectionCollection
        Inherits ObjectModel.KeyedCollection(Of String, Section)

        Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
            Return item.Name
        End Function
    End Class

    Public Class ActiveReport
        Public ReadOnly Sections As New SectionCollection
        Public ReadOnly Fields As New FieldCollection
        Public ReadOnly Document As New Global.DataDynamics.ActiveReports.Document.Document
        Public Event DataInitialize As EventHandler
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class

        ''' <summary>型のアセンブリに埋め込まれたレイアウトを読み、セクションとコントロールをファイル順に作る。</summary>
        Public Sub LoadLayout(ByVal objType As Type, ByVal strName As String)
            Dim xdoc = XDocument.Load(objType.Assembly.GetManifestResourceStream(strName))
            For Each xsec In xdoc.Root.Elements("Section")
                Dim sec = CType(Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType("DataDynamics.ActiveReports." & xsec.@Type)), Section)
                sec.Name = xsec.@Name
                sec.DataField = If(xsec.@DataField, "")
                sec.Report = Me
                For Each xctl In xsec.Elements("Control")
                    Dim ctl = CType(Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType("DataDynamics.ActiveReports." & xctl.@Type)), ARControl)
                    ctl.Name = xctl.@Name
                    ctl.Text = If(xctl.@Text, "")
                    ctl.DataField = If(xctl.@DataField, "")
                    ctl.Visible = xctl.@Visible <> "False"
                    If TypeOf ctl Is TextBox Then
                        With CType(ctl, TextBox)
                            .SummaryType = If(xctl.@SummaryType, "")
                            .SummaryGroup = If(xctl.@SummaryGroup, "")
                            .OutputFormat = If(xctl.@OutputFormat, "")
                        End With
                    End If
                    sec.Controls.Add(ctl)
                Next
                Sections.Add(sec)
            Next
        End Sub

        ''' <summary>データを最後まで取り込み、グループの切れ目でフッター・ヘッダーを、行ごとに明細を印刷する。</summary>
        Public Sub Run()
            Dim lstGroups = Sections.OfType(Of GroupHeader).ToList()
            Dim lstFooters = Sections.OfType(Of GroupFooter).Reverse().ToList()
            Dim lstSubTotals = Sections.SelectMany(Function(sec) sec.Controls.OfType(Of TextBox)).Where(Function(txt) txt.SummaryType = "SubTotal").ToList()
            Dim objKeys(lstGroups.Count - 1) As Object
            Dim blnFirst = True

            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            For Each sec In Sections.OfType(Of PageHeader)
                PrintSection(sec)
            Next
            Do
                Dim eArgs As New FetchEventArgs
                RaiseEvent FetchData(Me, eArgs)
                If eArgs.EOF Then Exit Do

                Dim intLevel = lstGroups.Count
                For intG = 0 To lstGroups.Count - 1
                    If blnFirst OrElse Not Equals(Fields(lstGroups(intG).DataField).Value, objKeys(intG)) Then
                        intLevel = intG
                        Exit For
                    End If
                Next
                If Not blnFirst Then PrintFooters(lstFooters, intLevel)
                For intG = intLevel To lstGroups.Count - 1
                    objKeys(intG) = Fields(lstGroups(intG).DataField).Value
                    For Each txt In lstSubTotals
                        If txt.SummaryGroup = lstGroups(intG).Name Then txt.decSum = 0
                    Next
                    PrintSection(lstGroups(intG))
                Next
                blnFirst = False

                For Each txt In lstSubTotals
                    txt.decSum += CDec(Fields(txt.DataField).Value)
                Next
                For Each sec In Sections.OfType(Of Detail)
                    PrintSection(sec)
                Next
            Loop
            If Not blnFirst Then PrintFooters(lstFooters, 0)
            For Each sec In Sections.OfType(Of PageFooter)
                PrintSection(sec)
            Next
        End Sub

        Private Sub PrintFooters(ByVal lstFooters As List(Of GroupFooter), ByVal intLevel As Integer)
            For intG = lstFooters.Count - 1 To intLevel Step -1
                PrintSection(lstFooters(intG))
            Next
        End Sub

        ''' <summary>バインドされた値・小計・ページ数を Text に入れ、Format を呼び、Document に記録する。</summary>
        Private Sub PrintSection(ByVal sec As Section)
            For Each ctl In sec.Controls
                Dim txt = TryCast(ctl, TextBox)
                If txt IsNot Nothing AndAlso txt.SummaryType = "SubTotal" Then
                    txt.Text = Microsoft.VisualBasic.Format(txt.decSum, txt.OutputFormat)
                ElseIf txt IsNot Nothing AndAlso txt.SummaryType = "PageCount" Then
                    ' Always "1" here. ActiveReports fills PageCount with the real total once
                    ' every page is laid out.
                    txt.Text = "1"
                ElseIf ctl.DataField <> "" AndAlso Fields.ContainsKey(ctl.DataField) Then
                    ctl.Text = CStr(Fields(ctl.DataField).Value)
                End If
            Next
            sec.RaiseFormat()
            Document.Sections.Add(New Global.DataDynamics.ActiveReports.Document.PrintedSection With {
                .Name = sec.Name, .BackColor = sec.BackColor,
                .Texts = sec.Controls.Where(Function(ctl) ctl.Visible AndAlso Not TypeOf ctl Is Line).Select(Function(ctl) ctl.Text).ToList()})
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    ''' <summary>印刷結果: 印刷したセクションの順の記録としおり。</summary>
    Public Class Document
        Public ReadOnly Sections As New List(Of PrintedSection)
        Public ReadOnly Bookmarks As New List(Of String)
    End Class

    Public Class PrintedSection
        Public Name As String
        Public BackColor As Color
        Public Texts As List(Of String)
    End Class

End Namespace
