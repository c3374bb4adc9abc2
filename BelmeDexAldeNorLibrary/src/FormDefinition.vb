' Builds an in-memory layout tree for a data-entry form from an XML definition. Assigning FormName
' fetches that XML through the database connection and parses it, and LoadFromDef can also be
' called directly. Rows of the TOP tab page become top-level FormRowElement entries, and each
' other tab page is wrapped in a FormTabPageElement. Each row holds FormColumnElement cells, whose
' TYPE attribute picks the data type, control type, row span and any relation, date/time or
' numeric-list settings. The element classes below form that tree through their shared Elements
' list.
Imports BelmeDex.Shared.Library.Extensions
Imports BelmeDex.Shared.Library

Public Class FormDefinition

    ''' <summary>
    ''' Sets the connection first and FormName second. The order matters because the FormName setter
    ''' loads the definition through m_DBEnvironment.
    ''' </summary>
    Public Shared Function CreateFormBuilder(ByVal dbenv As ConnectTo, ByVal formName As String) As FormDefinition
        Dim _formBuilder As FormDefinition = Nothing

        _formBuilder = New FormDefinition(dbenv)
        _formBuilder.FormName = formName
        CreateFormBuilder = _formBuilder
    End Function

#Region "Private properties"
    ''' <summary>
    ''' Collects the top-level rows and tab pages. It is never cleared, so every load appends to
    ''' what an earlier load added.
    ''' </summary>
    Private _elements As New List(Of FormElement)
    Private _xmlDefinition As String = ""


    Private _formName As String

#End Region

#Region "Protected fields"
    Protected m_DBEnvironment As ConnectTo

#End Region

#Region "Public subs"
    ''' <summary>
    ''' Sets the connection after running the parameterless constructor. An instance built with
    ''' New() has no connection, so setting FormName on it fails when loadFormDef dereferences
    ''' m_DBEnvironment.
    ''' </summary>
    Public Sub New(ByRef DBEnvironment As Object)
        Me.New()
        m_DBEnvironment = DBEnvironment
    End Sub
#End Region

#Region "Public properties"
    Public Sub New()

    End Sub
    Public Property TableName As String
    Public Property Description As String
    Public Property Name As String
    Public Property Published As Date
    Public Property ShowDocuments As Boolean

    Public ReadOnly Property Elements() As List(Of FormElement)
        Get
            Return _elements
        End Get
    End Property

    ''' <summary>
    ''' Setting the name triggers a full load every time, so assigning a name again appends a second
    ''' set of elements.
    ''' </summary>
    Public Property FormName() As String
        Get
            FormName = _formName
        End Get
        Set(ByVal value As String)

            _formName = value
            loadFormDef()
        End Set
    End Property

#End Region

    Private Sub loadFormDef()
        Dim xmlDefinition As String = ""
        ' The string handed to GetFormDefinition is what gets parsed next. XmlDocument.LoadXml
        ' throws on an empty string, so this call must fill it with the definition.
        m_DBEnvironment.COM.GetFormDefinition(_formName, xmlDefinition)
        LoadFromDef(xmlDefinition, "nl")
    End Sub
    ''' <summary>
    ''' Parses the text into a DOM and hands off to the overload below. Malformed XML raises an
    ''' XmlException before any element is added.
    ''' </summary>
    Public Sub LoadFromDef(ByVal sXML As String, ByVal language As String)
        Dim docDom As New Xml.XmlDocument()
        docDom.LoadXml(sXML)
        LoadFromDef(docDom, language)
    End Sub

    Public Sub LoadFromDef(tableDOM As Xml.XmlDocument, language As String)
        _xmlDefinition = tableDOM.OuterXml
        Dim element As Xml.XmlElement = tableDOM.DocumentElement

        ' Only TABLENAME and SHOWDOCUMENTS are read from the root. SHOWDOCUMENTS is True for any
        ' value except "0", for example "1", and an absent attribute leaves it unchanged.
        For Each attribute As Xml.XmlAttribute In element.Attributes
            Select Case attribute.Name
                Case "TABLENAME"
                    Me.TableName = attribute.Value

                Case "SHOWDOCUMENTS"
                    _ShowDocuments = (attribute.Value <> "0")
            End Select
        Next

        ' Rows of the tab named TOP go straight into the top-level list. If there is no such tab,
        ' SelectSingleNode gives Nothing and loadTabPage adds nothing.
        Dim topTab = CType(element.SelectSingleNode("TABPAGES/TABPAGE[@NAME='TOP']"), Xml.XmlElement)
        loadTabPage(Me.Elements, topTab)

        ' Add extra tabs
        Dim tabpages As Xml.XmlNodeList = element.SelectNodes("TABPAGES/TABPAGE[@NAME!='TOP' and not(@ID)]")

        ' The XPath keeps tab pages whose NAME is not TOP and that have no ID attribute. A page
        ' without NAME is also skipped, because an XPath != against a missing attribute is false.
        ' Each kept page becomes a FormTabPageElement holding its rows, appended after the TOP
        ' rows in document order.
        For Each tabpage As Xml.XmlElement In tabpages
            Dim tab As New FormTabPageElement()
            tab.Name = tabpage.GetAttribute("NAME")
            loadTabPage(tab.Elements, tabpage)
            Me.Elements.Add(tab)

        Next

    End Sub

    ''' <summary>
    ''' Appends one FormRowElement per ROWS/ROW child, in document order. A Nothing element is
    ''' tolerated and adds nothing.
    ''' </summary>
    Private Sub loadTabPage(ByRef elements As List(Of FormElement), ByRef element As Xml.XmlElement)
        If Not element Is Nothing Then
            For Each subelement As Xml.XmlElement In element.SelectNodes("ROWS/ROW")
                elements.Add(createRow(subelement))
            Next


        End If
    End Sub

    Private Function createRow(ByRef element As Xml.XmlElement) As FormRowElement
        Dim row As New FormRowElement
        ' COLS and HEADER go through the library's ToInteger extension. The header flag is True
        ' only when HEADER converts to 1.
        row.columns = element.GetAttribute("COLS").ToInteger
        row.header = (element.GetAttribute("HEADER").ToInteger = 1)

        For Each subelement As Xml.XmlElement In element.SelectNodes("COLUMN")
            row.Elements.Add(createColumn(subelement))
        Next

        createRow = row

    End Function

    ''' <summary>
    ''' Builds one cell in three steps: layout attributes, then a new field definition named by
    ''' FIELD with its captions and tooltip, then the TYPE switch. That switch fills in the data
    ''' type, control type and type-specific settings. Row span starts at 1, and only some types
    ''' change it.
    ''' </summary>
    Private Function createColumn(ByRef subelement As Xml.XmlElement) As FormColumnElement
        Dim cell As New FormColumnElement
        ' A missing or empty COL or COLUMNWIDTH defaults to "1", so an unplaced cell sits in
        ' column 1 and spans one column.
        cell.Column = getAttribute(subelement, "COL", "1").ToInteger
        cell.Colspan = getAttribute(subelement, "COLUMNWIDTH", "1").ToInteger
        cell.Rowspan = 1
        cell.Header = getAttribute(subelement, "HEADERCAPTION")

        cell.Field = New BelmeDex.AldeNor.Library.Definitions.Table.TableFieldDefinition(getAttribute(subelement, "FIELD"))

        cell.Field.AfterLabel = getAttribute(subelement, "AFTERCAPTION")
        cell.Field.FormLabel = getAttribute(subelement, "CAPTION")
        cell.Field.Tooltip = getAttribute(subelement, "TOOLTIPTEXT")
        ' Enabled is True only when ENABLED converts to 1.
        cell.Enabled = getAttribute(subelement, "ENABLED").ToInteger = 1


        ' An unmatched TYPE leaves the data type and ControlType at their defaults, with a row
        ' span of 1.
        Select Case getAttribute(subelement, "TYPE").ToString
            Case "0" ' Tekst
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Text

                cell.Field.Length = getAttribute(subelement, "LENGTH").ToString.ToInteger
                cell.Field.Mask = getAttribute(subelement, "MASK").ToString
                cell.ControlType = controlTypes.TextBox
                ' Long text gets a taller box: a LENGTH of 200 gives 3 rows, 100 gives 2, and 50
                ' or less stays at 1.
                If cell.Field.Length > 150 Then
                    cell.Rowspan = 3
                ElseIf cell.Field.Length > 50 Then
                    cell.Rowspan = 2
                Else
                    cell.Rowspan = 1
                End If
            Case "1" ' Numeriek
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Numeric
                cell.Field.Mask = getAttribute(subelement, "MASK")
                ' DISPLAYTYPE values 1 to 3 turn the numeric field into a list of time values with
                ' a fixed start, end, interval and display mask. Any other value gives a plain
                ' numeric box.
                Select Case getAttribute(subelement, "DISPLAYTYPE")
                    Case "1" 'Numeric listbox
                        cell.ControlType = controlTypes.NumericListBox
                        cell.Numeric = New FormNumericTimeDefinition() With {.StartTime = "0:00", _
                                           .EndTime = "3:00", _
                                           .TimeInterval = 5, _
                                           .Mask = "{0} uur {1} min"}

                    Case "2" 'Numeric listbox
                        cell.ControlType = controlTypes.NumericListBox
                        cell.Numeric = New FormNumericTimeDefinition() With {.StartTime = "0:00", _
                                           .EndTime = "8:00", _
                                           .TimeInterval = 15, _
                                           .Mask = "{0}:{1}"}

                    Case "3" 'Numeric listbox
                        cell.ControlType = controlTypes.NumericListBox
                        cell.Numeric = New FormNumericTimeDefinition() With {.StartTime = "0:00", _
                                           .EndTime = "24:00", _
                                           .TimeInterval = 60, _
                                           .Mask = "{0}:{1}"}

                    Case Else
                        cell.ControlType = controlTypes.NumericBox
                End Select

            Case "2" 'Valuta
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Valuta
                cell.Field.Length = getAttribute(subelement, "LENGTH", "10").ToInteger
                cell.Field.Mask = getAttribute(subelement, "MASK")
                cell.ControlType = controlTypes.CurrencyBox

            Case "3" 'Datum
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Date
                cell.Field.Mask = getAttribute(subelement, "MASK")
                cell.ControlType = controlTypes.DateBox

            ' Types 4 and 16 share the date/time settings. STARTTIME and ENDTIME pass through as
            ' strings, INTERVAL defaults to "1", and the inner switch only picks the control.
            Case "4", "16" 'Datum/tijd
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.DateTime
                cell.Field.Mask = getAttribute(subelement, "MASK")
                cell.DateTime = New FormDateTimeDefinition With {.StartTime = getAttribute(subelement, "STARTTIME"), _
                                                                 .EndTime = getAttribute(subelement, "ENDTIME"), _
                                                                 .TimeInterval = getAttribute(subelement, "INTERVAL", "1").ToInteger}
                Select Case getAttribute(subelement, "TYPE")
                    Case "4" 'Datum/tijd
                        cell.ControlType = controlTypes.DateTimeBox

                    Case "16" 'tijd
                        cell.ControlType = controlTypes.TimeBox
                End Select
            Case "5" 'hyperlink
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Hyperlink
                cell.Field.Length = getAttribute(subelement, "LENGTH", "10").ToInteger

                Select Case getAttribute(subelement, "DISPLAYTYPE")
                    Case "12" 'afbeelding
                        cell.ControlType = controlTypes.HyperlinkPictureBox
                        ' HEIGHTINROWS is tried first, with HEIGTINROWS as the fallback, so either
                        ' spelling sets the picture height. With neither, the span is 1.
                        cell.Rowspan = getAttribute(subelement, "HEIGHTINROWS", getAttribute(subelement, "HEIGTINROWS", "1")).ToInteger
                    Case Else
                        cell.ControlType = controlTypes.HyperlinkBox
                End Select

            Case "6" 'Tekstquery
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Text
                cell.Field.Length = getAttribute(subelement, "LENGTH", "10").ToInteger

                ' Each LIST token becomes a list item whose value is its 1-based position; for
                ' example, three tokens give values 1, 2 and 3. If CountTokens returns 0, the loop
                ' adds none.
                Dim listdef = getAttribute(subelement, "LIST")
                Dim li As Integer
                For li = 1 To listdef.CountTokens
                    cell.Field.ListItems.Add(New Definitions.Base.BaseListItem(li, listdef.GetToken(li)))
                Next

                cell.ControlType = controlTypes.TextBox
            Case "7" 'Tekstlist
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.List
                Dim listdef = getAttribute(subelement, "LIST")
                Dim li As Integer
                For li = 1 To listdef.CountTokens
                    cell.Field.ListItems.Add(New Definitions.Base.BaseListItem(li, listdef.GetToken(li)))
                Next

                cell.ControlType = controlTypes.ListBox

            Case "8" 'Memo
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Memo
                cell.Field.Length = getAttribute(subelement, "LENGTH", "10").ToInteger
                cell.ControlType = controlTypes.MemoBox
                ' Memo heights read only the HEIGTINROWS spelling, unlike the hyperlink picture
                ' case.
                cell.Rowspan = getAttribute(subelement, "HEIGTINROWS", "1").ToInteger

            Case "9" 'MemoRtf
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Memo
                cell.Field.Length = getAttribute(subelement, "LENGTH", "10").ToInteger
                cell.ControlType = controlTypes.MemoRTFBox
                cell.Rowspan = getAttribute(subelement, "HEIGTINROWS", "1").ToInteger

            Case "10", "11" 'CheckBox 
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.List
                Dim listdef = getAttribute(subelement, "LIST")
                Dim li As Integer
                For li = 1 To listdef.CountTokens
                    cell.Field.ListItems.Add(New Definitions.Base.BaseListItem(li, listdef.GetToken(li)))
                Next
                ' Types 10 and 11 build the same item list and differ only in the control type
                ' chosen here.
                Select Case getAttribute(subelement, "TYPE").ToString
                    Case "10"
                        cell.ControlType = controlTypes.CheckBoxValue1IsOn
                    Case "11"
                        cell.ControlType = controlTypes.CheckBoxValue2IsOn
                End Select

            Case "13" 'Optiegroep
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.List

                Dim listdef = getAttribute(subelement, "LIST")
                Dim li As Integer
                For li = 1 To listdef.CountTokens
                    cell.Field.ListItems.Add(New Definitions.Base.BaseListItem(li, listdef.GetToken(li)))
                Next

                cell.ControlType = controlTypes.RadioList
                ' Row span grows with the number of options: 8 or more give 5 rows, 6 to 7 give 4,
                ' 4 to 5 give 3, and up to 3 give 2.
                If cell.Field.ListItems.Count > 7 Then
                    cell.Rowspan = 5
                ElseIf cell.Field.ListItems.Count > 5 Then
                    cell.Rowspan = 4
                ElseIf cell.Field.ListItems.Count > 3 Then
                    cell.Rowspan = 3
                Else
                    cell.Rowspan = 2
                End If



            Case "14", "15" 'Relatielijst 
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Relation
                cell.Field.Length = getAttribute(subelement, "LENGTH", "10").ToInteger
                ' The table and filter are stored both on the field and in the
                ' FormRelationDefinition, so code reading either sees the same values.
                cell.Field.Relation = getAttribute(subelement, "TABLE")
                cell.Field.RelationFilter = getAttribute(subelement, "REFFILTER")
                cell.Relation = New FormRelationDefinition() With {.TableName = getAttribute(subelement, "TABLE"), _
                                                                    .Filter = getAttribute(subelement, "REFFILTER"), _
                                                                    .FormName = getAttribute(subelement, "FORM"), _
                                                                    .QueryName = getAttribute(subelement, "QUERY"), _
                                                                    .KeyField = getAttribute(subelement, "CODEFIELD"), _
                                                                    .DescriptionField = getAttribute(subelement, "DESCFIELD"), _
                                                                    .SearchField = getAttribute(subelement, "SEARCHFIELD")}

                'check if searchitem<>0 then set searchfield = "FLD_KS"
                If cell.Relation.SearchField.Length = 0 AndAlso getAttribute(subelement, "SEARCHITEM", "0").ToInteger <> 0 Then
                    ' SearchField cannot be Nothing here, because getAttribute returns an empty
                    ' string for a missing attribute. A present SEARCHFIELD wins. Otherwise a
                    ' nonzero SEARCHITEM selects FLD_KS, and a zero or absent SEARCHITEM leaves
                    ' the field empty.
                    cell.Relation.SearchField = "FLD_KS"
                End If

                Select Case getAttribute(subelement, "TYPE")
                    Case "14"
                        cell.ControlType = controlTypes.RelationBox
                    Case "15"
                        cell.ControlType = controlTypes.RelationListBox
                End Select


            Case "17" 'document
                cell.Field.DataType = Definitions.Base.FieldTypeEnum.Document
                Select Case getAttribute(subelement, "DISPLAYTYPE")
                    Case "12" 'afbeelding
                        cell.ControlType = controlTypes.DocumentPictureBox
                        cell.Rowspan = getAttribute(subelement, "HEIGTINROWS", "1").ToInteger
                    Case Else
                        cell.ControlType = controlTypes.DocumentBox
                End Select
        End Select


        createColumn = cell

    End Function

    ''' <summary>
    ''' Returns the attribute value, or the default when it is missing or empty.
    ''' XmlElement.GetAttribute returns an empty string in both cases, so they cannot be told apart.
    ''' </summary>
    Private Function getAttribute(ByRef element As Xml.XmlElement, ByVal attribute As String, Optional ByVal [default] As String = "") As String
        Dim val As String = element.GetAttribute(attribute)
        If val = "" Then
            val = [default]
        End If
        getAttribute = val
    End Function

End Class

''' <summary>
''' Base node of the layout tree. Every element carries a child list, and each subclass constructor
''' sets ElementType to a string tag: "Group", "TabPage", "Row" or "Control".
''' </summary>
Public Class FormElement
    Public ElementType As String
    Private _elements As New List(Of FormElement)


    Public ReadOnly Property Elements() As List(Of FormElement)
        Get
            Return _elements
        End Get
    End Property
End Class

Public Class FormGroupElement
    Inherits FormElement
    Public Name As String
    Public Collapsed As Boolean

    Public Sub New()
        MyBase.New()
        ElementType = "Group"
    End Sub
End Class

''' <summary>
''' Each kept tab page other than TOP becomes one of these, with its Name from the NAME attribute
''' and its rows in Elements.
''' </summary>
Public Class FormTabPageElement
    Inherits FormElement
    Public Name As String
    Public Position As Boolean

    Public Sub New()
        MyBase.New()
        ElementType = "TabPage"
    End Sub
End Class

''' <summary>
''' A row's cells are the FormColumnElement children in Elements; columns and header come from COLS
''' and HEADER.
''' </summary>
Public Class FormRowElement
    Inherits FormElement
    Public columns As Integer
    Public header As Boolean

    Public Sub New()
        MyBase.New()
        ElementType = "Row"
    End Sub
End Class

''' <summary>
''' Leaf cell of the tree. createColumn sets at most one of Relation, DateTime and Numeric,
''' depending on TYPE, and the others stay Nothing.
''' </summary>
Public Class FormColumnElement
    Inherits FormElement
    Public Column As Integer
    Public Colspan As Integer
    Public Rowspan As Integer
    Public Enabled As Boolean
    Public TabIndex As Integer
    Public Header As String
    Public ControlType As controlTypes
    Public Relation As FormRelationDefinition
    Public DateTime As FormDateTimeDefinition
    Public Numeric As FormNumericTimeDefinition
    Public Field As Definitions.Table.TableFieldDefinition

    Public Sub New()
        MyBase.New()
        ElementType = "Control"
    End Sub
End Class

Public Class FormRelationDefinition
    Public TableName As String
    Public Filter As String
    Public FormName As String
    Public QueryName As String
    Public KeyField As String
    Public DescriptionField As String
    Public SearchField As String
End Class

''' <summary>
''' Holds the start, end and interval for date/time cells as read from the XML, with no parsing or
''' validation.
''' </summary>
Public Class FormDateTimeDefinition
    Public StartTime As String
    Public EndTime As String
    Public TimeInterval As Integer
End Class

''' <summary>
''' Like FormDateTimeDefinition plus a format mask. createColumn fills it with fixed values for
''' numeric time lists.
''' </summary>
Public Class FormNumericTimeDefinition
    Public StartTime As String
    Public EndTime As String
    Public TimeInterval As Integer
    Public Mask As String
End Class
