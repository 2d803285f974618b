' STAND-IN for the Crystal Reports runtime and its Windows Forms viewer, which can't be had here.
' Only the types and members that FTreatmentReport and TmtReport touch. A report holds named sections,
' tables bound to a DataSet and formula fields; the viewer shows the formula values and the rows of
' the bound tables (in OrderNum order, binary columns left out) as plain text.

Imports System.Text
Imports System.Text.RegularExpressions

Namespace CrystalReports.Engine

    Public Class SectionFormat
        Public Property EnableSuppress As Boolean
    End Class

    Public Class Section
        Public ReadOnly Property SectionFormat As New SectionFormat
    End Class

    ''' <summary>A report object found by its name.</summary>
    Public MustInherit Class NamedObject
        Public ReadOnly Property Name As String

        Protected Sub New(ByVal sName As String)
            Name = sName
        End Sub
    End Class

    ''' <summary>A collection whose items are found by name; an unknown name throws.</summary>
    Public Class NamedObjects(Of T As NamedObject)
        Inherits List(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal sName As String) As T
            Get
                Dim objItem As T = Find(Function(o) String.Equals(o.Name, sName, StringComparison.OrdinalIgnoreCase))
                If objItem Is Nothing Then Throw New ArgumentException("Invalid name: " & sName)
                Return objItem
            End Get
        End Property
    End Class

    Public Class Table
        Inherits NamedObject
        Public Property Data As DataTable

        Public Sub New(ByVal sName As String)
            MyBase.New(sName)
        End Sub

        ''' <summary>The table takes the DataSet's table of its own name.</summary>
        Public Sub SetDataSource(ByVal objDataSet As DataSet)
            Data = objDataSet.Tables(Name)
        End Sub
    End Class

    Public Class Tables
        Inherits NamedObjects(Of Table)
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class FormulaFieldDefinition
        Inherits NamedObject
        Public Property Text As String = ""

        Public Sub New(ByVal sName As String)
            MyBase.New(sName)
        End Sub

        ''' <summary>The value of the formula: a ToText ('...') string literal, with '' for a quote.</summary>
        Public ReadOnly Property Value As String
            Get
                Dim objMatch As Match = Regex.Match(Text, "^\s*ToText\s*\(\s*'(.*)'\s*\)\s*$", RegexOptions.Singleline)
                If objMatch.Success Then Return objMatch.Groups(1).Value.Replace("''", "'")
                Return Text
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinitions
        Inherits NamedObjects(Of FormulaFieldDefinition)
    End Class

    Public Class DataDefinition
        Public ReadOnly Property FormulaFields As New FormulaFieldDefinitions
    End Class

    Public Class ReportDocument
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition

        ''' <summary>The report as text: each formula's value, then each bound table's rows.</summary>
        Public Function ToText() As String
            Dim sb As New StringBuilder()
            For Each objField As FormulaFieldDefinition In DataDefinition.FormulaFields
                sb.AppendLine(objField.Name & ": " & objField.Value)
            Next
            For Each objTable As Table In Database.Tables
                If objTable.Data Is Nothing Then Continue For
                Dim aLines As New List(Of String)
                For Each objRow As DataRow In objTable.Data.Select("", If(objTable.Data.Columns.Contains("OrderNum"), "OrderNum", ""))
                    Dim aText As New List(Of String)
                    For Each objColumn As DataColumn In objTable.Data.Columns
                        If Not TypeOf objRow(objColumn) Is Byte() Then aText.Add(objRow(objColumn).ToString().Trim())
                    Next
                    If aText.Count > 0 Then aLines.Add(String.Join(" ", aText))
                Next
                If aLines.Count > 0 Then sb.AppendLine().AppendLine(objTable.Name).AppendLine(String.Join(Environment.NewLine, aLines))
            Next
            Return sb.ToString()
        End Function
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class

End Namespace

Namespace Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly m_txtReport As New System.Windows.Forms.TextBox With {
            .Multiline = True, .ReadOnly = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both,
            .WordWrap = False, .Dock = System.Windows.Forms.DockStyle.Fill}
        Private m_objReportSource As Object

        Public Sub New()
            Controls.Add(m_txtReport)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property EnableDrillDown As Boolean
        Public Property ShowCloseButton As Boolean
        Public Property ShowGotoPageButton As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowRefreshButton As Boolean

        Public Property ReportSource As Object
            Get
                Return m_objReportSource
            End Get
            Set(ByVal Value As Object)
                m_objReportSource = Value
                Dim objReport As CrystalReports.Engine.ReportDocument = TryCast(Value, CrystalReports.Engine.ReportDocument)
                m_txtReport.Text = If(objReport Is Nothing, "", objReport.ToText().Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
            End Set
        End Property
    End Class

End Namespace
