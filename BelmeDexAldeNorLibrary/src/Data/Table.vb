Imports BelmeDex.AldeNor.Library.Definitions.Table
Imports COM.AldeNor.Interface

Namespace Data
Public Class Table
    ''' <summary>
    ''' Environment used for queries, COM record creation and loading table definitions. Only the
    ''' constructor that takes an argument sets it, so an instance built with the parameterless
    ''' constructor cannot set TableName or run queries.
    ''' </summary>
    Protected m_DBEnvironment As ConnectTo

    Protected _tableName As String
    Protected _formName As String
    Protected _dt As DataTable
    Protected _tableDefinition As TableDefinition

    Private _doNotFireAfterFieldChangedEvent As Boolean

    ''' <summary>
    ''' Dir returns an empty string when no file matches the path, so a missing assembly yields
    ''' Nothing. Otherwise the assembly is loaded and the class is instantiated by name, ignoring
    ''' case, with vArgs passed as constructor arguments.
    ''' </summary>
    Private Shared Function LoadMeByName(ByVal vstrAssemblyName As String, ByVal vstrClassName As String, ByVal vArgs As Object()) As Object
        If Not Dir(vstrAssemblyName).Equals("") Then
            Dim LoadedAssembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(vstrAssemblyName)
            Return LoadedAssembly.CreateInstance(vstrClassName, True, Reflection.BindingFlags.CreateInstance, Nothing, vArgs, Nothing, Nothing)
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Assigning TableName triggers loadTableDef, so the returned table already holds its parsed
    ''' definition and can build fields right away.
    ''' </summary>
    Public Shared Function CreateTable(ByVal dbenv As ConnectTo, ByVal tableName As String) As Table
        Dim newTable As Table = Nothing
        newTable = New Table(dbenv)
        newTable.TableName = tableName
        Return newTable
    End Function
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The argument is converted to ConnectTo on assignment, so an object of another type raises a
    ''' cast error here.
    ''' </summary>
    Public Sub New(ByRef DBEnvironment As Object)
        m_DBEnvironment = DBEnvironment
    End Sub

    Private _Language As String
    Public Property Language() As String
        Get
            Return _Language
        End Get
        Set(ByVal value As String)
            _Language = value
        End Set
    End Property

    Public ReadOnly Property Definition() As TableDefinition
        Get
            Return _tableDefinition
        End Get
    End Property

    Protected Friend ReadOnly Property DBEnvironment() As ConnectTo
        Get
            Return m_DBEnvironment
        End Get
    End Property

    ''' <summary>
    ''' Returns or sets the FormName
    ''' </summary>
    Public Overridable Property FormName() As String
        Get
            Return _formName
        End Get
        Set(ByVal value As String)
            _formName = value

        End Set
    End Property


    ''' <summary>
    ''' Returns or sets the table name.
    ''' </summary>
    Public Property TableName() As String
        Get
            Return _tableName
        End Get
        Set(ByVal value As String)
            ' The name must be stored before loadTableDef runs, because that method reads
            ' _tableName. Every assignment fetches and parses the definition again.
            _tableName = value

            loadTableDef()
        End Set
    End Property

    Private Function createField(ByVal fieldName As String) As TableField
        Return New TableField(Me, fieldName)
    End Function

    ''' <summary>
    ''' filter and orderBy are read through Length, so they must be strings and not Nothing.
    ''' Example: filter "X=1", page 3, pageSize 20 and no orderBy give "SELECT T.* FROM T WHERE X=1
    ''' ORDER BY T.FLD_ID ASC OFFSET 40 ROWS FETCH NEXT 20 ROWS ONLY".
    ''' </summary>
    Private Function createSQL(ByVal filter As String, ByVal orderBy As String, ByVal page As Integer, ByVal pageSize As Integer, ByVal count As Boolean) As String
        Dim sql As String
        If count Then
            sql = String.Format("SELECT COUNT(*) FROM {0}", Me.TableName)
        Else
            sql = String.Format("SELECT {0}.* FROM {0}", Me.TableName)
        End If

        If filter.Length > 0 Then
            sql = sql & " WHERE " & filter
        End If

        If orderBy.Length > 0 Then
            sql = sql & " ORDER BY " & orderBy
        End If

        If page > 0 And pageSize > 0 Then
            ' OFFSET/FETCH needs an ORDER BY, so FLD_ID ascending is added when none is present.
            ' The check is case-sensitive and looks at the whole statement built so far.
            If Not sql.Contains("ORDER BY") Then
                sql = sql & String.Format(" ORDER BY {0}.FLD_ID ASC", TableName)
            End If
            ' Pages are 1-based: page 1 starts at offset 0.
            sql = sql & " OFFSET " & ((page - 1) * pageSize).ToString() & " ROWS FETCH NEXT " & pageSize & " ROWS ONLY"
        End If

        Return sql
    End Function


    ''' <summary>
    ''' Turns the row count into a page count by rounding up. For example, 45 rows with pageSize 20
    ''' gives 45 Mod 20 = 5, so the result is 45 \ 20 + 1 = 3. When the count is 0 or pageSize is
    ''' not positive, value is left as the raw row count.
    ''' </summary>
    Public Function GetListCountPages(ByRef value As Integer, ByVal pageSize As String, Optional ByVal filter As String = "", Optional ByRef [error] As String = "") As Boolean
        Try
            If GetListCount(value, filter, [error]) Then
                If value > 0 AndAlso pageSize > 0 Then
                    If value Mod pageSize > 0 Then
                        value = CInt(value \ pageSize + 1)
                    Else
                        value = CInt(value \ pageSize)
                    End If
                End If
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The COUNT(*) query returns one row, and its first column is the count. On False, [error]
    ''' holds either the message from GetDataDB or the exception text.
    ''' </summary>
    Public Function GetListCount(ByRef value As Integer, Optional ByVal filter As String = "", Optional ByRef [error] As String = "") As Boolean
        Dim dr As DataRow = Nothing
        Try
            Dim sql As String = createSQL(filter, "", 0, 0, True)
            If m_DBEnvironment.GetDataDB(dr, sql, Me.TableName, [error]) Then
                value = CInt(dr(0))
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' When page or pageSize is 0, no OFFSET/FETCH is added and every matching row is returned.
    ''' </summary>
    Public Function GetList(ByRef dt As DataTable, Optional ByVal filter As String = "", Optional ByVal orderBy As String = "", Optional ByVal page As Integer = 0, Optional ByVal pageSize As Integer = 0, Optional ByRef [error] As String = "") As Boolean
        Try
            Dim sql As String = createSQL(filter, orderBy, page, pageSize, False)
            If m_DBEnvironment.GetDataDB(dt, sql, Me.TableName, [error]) Then
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function

    Public Function GetReferenceFilter(ByRef record As Record, ByRef filter As String, ByVal fieldname As String, Optional ByVal queryname As String = "") As Boolean
        ' Local field values and flags are pushed into the COM record first, so the filter is
        ' computed from what the user currently sees.
        syncToComRecord(record)

        Return record.COMRecord.GetReferenceFilter(filter, fieldname, queryname)
    End Function
    ''' <summary>
    ''' After a successful save, every field is reloaded (reLoad True) so values, original values
    ''' and captions match the saved COM record. An exception thrown while syncing is caught here
    ''' and becomes a False result.
    ''' </summary>
    Public Function Save(ByRef record As Record, Optional ByRef [error] As String = "") As Boolean
        Try
            syncToComRecord(record)
            If record.COMRecord.Save([error]) Then
                SyncFromComRecord(record, True)
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function
    Public Function Add(ByRef record As Record, Optional ByRef [error] As String = "") As Boolean
        Try
            ' A record passed in is reused with its existing COM record. Only Nothing creates a
            ' new Record bound to a fresh COM record for this table and form.
            If record Is Nothing Then
                record = New Record(Me)
                record.SetCOMRecord = DBEnvironment.GetCOMRecord(_tableName, "")
                record.COMRecord.FormName = _formName
            End If


            If record.COMRecord.Add() Then
                record.Modus = BelmeDex.AldeNor.Library.Definitions.Base.RecordModusEnum.AddMode
                ' The key must be reset before SyncFromComRecord, because KEYID is copied only
                ' while Key is 0. That lets the new record pick up the key the COM record reports.
                record.SetKey = 0
                SyncFromComRecord(record, True)
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function

    Public Function Edit(ByRef record As Record, ByVal key As Integer, Optional ByRef [error] As String = "") As Boolean
        Try

            If record Is Nothing Then
                record = New Record(Me)
                record.SetCOMRecord = DBEnvironment.GetCOMRecord(_tableName, "")
                record.COMRecord.FormName = _formName
            End If

            ' The key is set before syncing, so a non-zero key is not overwritten by the KEYID
            ' that SyncFromComRecord reads.
            If record.COMRecord.Edit([key]) Then
                record.SetKey = [key]
                record.Modus = BelmeDex.AldeNor.Library.Definitions.Base.RecordModusEnum.EditMode
                SyncFromComRecord(record, True)
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function
    Public Function Prevalidate(ByRef record As Record, Optional ByRef [error] As String = "") As Boolean
        Try

            syncToComRecord(record)
            If record.COMRecord.Prevalidate([error]) Then
                ' Unlike Save and Add, this syncs back without reLoad. Existing fields take the
                ' COM values through Value and keep their original values, while the required,
                ' visible and read-only flags are refreshed.
                SyncFromComRecord(record)
                Return True
            End If
        Catch ex As Exception
            [error] = ex.Message
        End Try
        Return False
    End Function

    Private Sub loadTableDef()
        Dim xmlString As String = ""
        ' The COM call fills xmlString by reference. The definition is then always parsed with the
        ' fixed "nl" argument, whatever Language holds.
        m_DBEnvironment.COM.GetTableDefinition(_tableName, xmlString)
        _tableDefinition = New Definitions.Table.TableDefinition
        _tableDefinition.LoadFromDef(xmlString, "nl")
    End Sub

    Private Sub SyncFromComRecord(ByRef record As Record, Optional ByVal reLoad As Boolean = False)
        Dim field As Object
        Dim fieldname As String
        ' COM fields are indexed from 1. The reserved names KEYID, GUID, FLD_PK, FLD_TG and FLD_AD
        ' map to record properties; every other name becomes a TableField in record.Fields.
        For i As Integer = 1 To record.COMRecord.Fields.count
            field = record.COMRecord.Fields(i)

            Dim doLoad As Boolean = False
            fieldname = field.name

            Select Case fieldname
                Case "KEYID"
                    ' The key is taken only when the record has none yet and COM supplies a
                    ' non-null value, so an existing key survives later syncs.
                    If record.Key = 0 And (Not IsDBNull(field.value)) Then
                        record.SetKey = field.Value
                    End If
                Case "GUID"
                    record.SetGUID = field.Value
                Case "FLD_PK"
                    record.ProgramKey = field.Value
                Case "FLD_TG"
                    record.Tag = field.Value
                Case "FLD_AD"
                    record.SetAdmin = field.Value
                Case Else

                    Dim dataField As TableField

                    If record.Fields.ContainsKey(field.Name) Then
                        dataField = record.Fields(field.Name)
                    Else
                        ' A newly created field loads its definition in the constructor. doLoad
                        ' then makes it take a full initial load below.
                        dataField = createField(field.Name)
                        record.Fields.Add(field.Name, dataField)
                        doLoad = True
                    End If

                    ' Caption falls back to FormLabel, so this branch runs only when both the own
                    ' caption and the label are empty, or on reload. The base getCaption returns
                    ' "", which leaves the FormLabel fallback in effect.
                    If dataField.Caption.ToString.Length = 0 Or reLoad Then
                        dataField.Caption = getCaption(field.Name)
                    Else
                        dataField.Caption = IIf(field.Caption Is Nothing, "", field.Caption)
                    End If

                    If dataField.AfterCaption.ToString.Length = 0 Or reLoad Then
                        dataField.AfterCaption = getAfterCaption(field.name)
                    Else
                        dataField.AfterCaption = IIf(field.AfterCaption Is Nothing, "", field.AfterCaption)
                    End If

                    dataField.Required = field.required
                    dataField.Visible = field.visible


                    ' A field that COM reports as disabled is shown as read-only even when it is
                    ' not marked read-only.
                    dataField.ReadOnly = field.ReadOnly Or Not field.enabled

                    ' The handler is detached while COM values are written, so the record's
                    ' BeforeFieldChanged does not run for them. Removing it before adding it back
                    ' also avoids a second subscription on repeated syncs.
                    RemoveHandler dataField.BeforeFieldChange, AddressOf record.BeforeFieldChanged

                    ' On first load or reload, COMOriValue sets both the original and the current
                    ' value before Saved is called. Otherwise only Value is assigned and the
                    ' original value is kept.
                    If doLoad Or reLoad Then
                        dataField.FieldName = field.Name
                        dataField.COMOriValue = field.OriginalValue
                        dataField.SetValue = field.Value

                        dataField.Saved()
                    Else
                        dataField.Value = field.Value
                    End If

                    AddHandler dataField.BeforeFieldChange, AddressOf record.BeforeFieldChanged

            End Select
        Next i

    End Sub

    ''' <summary>
    ''' Both caption hooks return "" here. Subclasses can override them to supply captions per
    ''' field.
    ''' </summary>
    Protected Overridable Function getCaption(ByVal fieldName As String) As String
        Return ""
    End Function

    Protected Overridable Function getAfterCaption(ByVal fieldName As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' Each local field first pushes its UI flags, if COM has a field by that name, and then pushes
    ''' its value converted through COMValue. The last edited field is passed on afterwards, and any
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Sub syncToComRecord(ByRef record As Record)
        Dim field As Object
        Try
            For Each dataField As TableField In record.Fields.Values
                field = record.COMRecord.Fields(dataField.FieldName)

                If field IsNot Nothing Then
                    field.caption = dataField.Caption
                    field.afterCaption = dataField.AfterCaption
                    field.visible = dataField.Visible
                    field.required = dataField.Required
                    field.readOnly = dataField.ReadOnly
                End If

                record.COMRecord.SetField(dataField.FieldName, dataField.COMValue, "")
            Next
            record.COMRecord.SetLastEditedField(record.LastFieldChanged)

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
End Namespace
