''' <summary>
''' The control that FormDefinition chooses for a form column, from its TYPE and DISPLAYTYPE.
''' </summary>
Public Enum controlTypes
    TextBox
    NumericListBox
    NumericBox
    CurrencyBox
    DateBox
    DateTimeBox
    TimeBox
    HyperlinkPictureBox
    HyperlinkBox
    ListBox
    MemoBox
    MemoRTFBox
    CheckBoxValue1IsOn
    CheckBoxValue2IsOn
    RadioList
    RelationBox
    RelationListBox
    DocumentPictureBox
    DocumentBox
End Enum

''' <summary>
''' The RecordFunction value of the engine's record object, passed through as it is.
''' </summary>
Public Enum RecordFunction
    None = 0
End Enum

''' <summary>
''' Data type of an SWField; no values are read yet.
''' </summary>
Public Enum SW_FieldType
    None = 0
End Enum

Namespace Definitions.Base

    ''' <summary>
    ''' Field type codes of the definitions (the FIELDTYPE attribute), the same codes as the TYPE of a
    ''' form column in FormDefinition.
    ''' </summary>
    Public Enum FieldTypeEnum
        Text = 0
        Numeric = 1
        Valuta = 2
        [Date] = 3
        DateTime = 4
        Hyperlink = 5
        List = 7
        Memo = 8
        Relation = 14
        Document = 17
    End Enum

    ''' <summary>
    ''' The FROMTILL attribute of a query parameter: 1 asks for a from and a till value.
    ''' </summary>
    Public Enum ParameterTypeEnum
        FromTill = 1
    End Enum

    Public Enum RecordModusEnum
        BatchMode
        AddMode
        EditMode
    End Enum

End Namespace
