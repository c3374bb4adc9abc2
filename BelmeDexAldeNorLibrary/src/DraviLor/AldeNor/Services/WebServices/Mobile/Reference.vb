' Carries the outcomes of asynchronous web service calls to their completion handlers. Each
' EventArgs class receives a positional object array together with the base class's error,
' cancellation flag and caller state, and exposes typed read-only properties over fixed array
' slots. Every property getter first calls RaiseExceptionIfNecessary, so reading a value after a
' failed or cancelled call throws instead of returning data. The delegate types at the end pair
' with the args classes by name, giving each completion event a typed handler. The constructors
' are Friend, so only code inside this assembly can build these objects.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DraviLor.AldeNor.Services.WebServices.Mobile
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetMobileEntryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values by position: slot 0 is read as Result, slot 1 as xml and slot 2
        ''' as error, so whoever builds this object must supply at least three elements in that
        ''' order.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base constructor stores exception, cancelled and userState, which callers read back
        ''' through Error, Cancelled and UserState; those base values decide whether the getters
        ''' below throw.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the array reference is stored, so the field and the caller share one array, and
            ' later changes to its elements show through the properties.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, or an InvalidOperationException when it was cancelled; only a
                ' successful call reaches the array read.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Boolean uses Visual Basic runtime conversion, so a Nothing
                ' slot reads as False rather than throwing, and a boxed string such as "True"
                ' converts to True.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property xml() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' A String conversion passes Nothing through unchanged, so a handler can receive a
                ' null xml even when no exception is raised.
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property [error]() As String
            Get
                ' The guard runs again on every property, so each getter is independently safe to
                ' call first or alone.
                Me.RaiseExceptionIfNecessary
                ' Needs a third element; an array of length two makes this getter throw
                ' IndexOutOfRangeException even though Result and xml still read normally.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetMobileGridCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Uses the same three-slot layout as the entry args: Boolean status at 0, xml text at 1,
        ''' error text at 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' As in every class here, the array is kept by reference and read lazily, so nothing
            ' is validated until a property is accessed.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for a failed or cancelled call before any slot is touched; check Error or
                ' Cancelled first to avoid the exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property xml() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property [error]() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Reads the error text from slot 2; a null here is returned as Nothing, not as an
                ' empty string.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class SaveMobileDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots only: Result at index 0 and resultValue at index 1, with no error-string slot
        ''' in this layout.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Building this object with the three-element array used by the entry and grid args
            ' still works, since only indexes 0 and 1 are read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing in slot 0 reads as False, so a missing status is indistinguishable
                ' from a reported False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property resultValue() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Here resultValue sits at index 1; the SaveData args keep a property of the same
                ' name at index 2, so code shared between the two must not assume one index.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetMobileMenuCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: Boolean status at 0 and xml text at 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Runs the same guard-then-convert sequence as the other Result getters.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property xml() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The final slot for this type; a longer array is accepted but its extra elements
                ' are never read.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetDataDBCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: Boolean status at 0, a DataTable at 1 and error text at 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed value convertible to Boolean is accepted; an unconvertible one throws
                ' InvalidCastException from the conversion.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to DataTable is a reference conversion: Nothing passes through as Nothing,
                ' but an object of any other type throws InvalidCastException.
                Return CType(Me.results(1),System.Data.DataTable)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property [error]() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Reading error never touches slot 1, so a wrongly typed slot 1 does not stop this
                ' getter from succeeding.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetDataSysCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the GetDataDB args: Boolean, DataTable, error string.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the very DataTable instance held in the array, so edits made by one
                ' handler are seen by any other reader of the same args.
                Return CType(Me.results(1),System.Data.DataTable)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property [error]() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 2 is read as String; a non-string value is converted by Visual Basic
                ' runtime conversion.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetDataDDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same three-slot Boolean, DataTable, error layout as the other data-retrieval args.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Status is read from slot 0, like every Result property in this namespace.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' A null table is returned without error, so handlers should check for Nothing
                ' before using rows or columns.
                Return CType(Me.results(1),System.Data.DataTable)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property [error]() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetDataFromQueryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots again: Boolean at 0, DataTable at 1, error string at 2.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' For a cancelled call this throws InvalidOperationException even when slot 0
                ' holds a valid value.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' The table is returned by reference, not cloned.
                Return CType(Me.results(1),System.Data.DataTable)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property [error]() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Error text comes from the array and is separate from the base Error exception;
                ' both can be set or empty independently.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class SaveDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Three slots: Boolean at 0, DataTable at 1, resultValue string at 2; the string sits last
        ''' here, unlike the save-mobile-data layout.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' The guard and the conversion run on each access; nothing is cached between
                ' reads.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property dataTable() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' Must hold a DataTable or Nothing; any other object makes this getter throw
                ' InvalidCastException.
                Return CType(Me.results(1),System.Data.DataTable)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property resultValue() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Reads index 2, so this type requires a three-element array even though it has no
                ' error property.
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class TestWebserviceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' One slot holding a Long, the only non-Boolean Result in this namespace.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary
                ' Conversion to Long widens boxed smaller integers, so a boxed Integer 5 reads as
                ' 5L, and a Nothing slot reads as 0.
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetDatabasesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Two slots: Boolean status at 0 and xml text at 1.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property xml() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing unchanged when slot 1 is empty; callers parsing the text must
                ' handle that case.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class ExecuteDDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only slot 0 is read, so a one-element array is enough for this type.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' The status is the only value exposed; a failure beyond a False result shows up
                ' only through the base Error.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class ExecuteUserDDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Single-slot layout like the ExecuteDD args: only the Boolean at index 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Throws TargetInvocationException or InvalidOperationException on failure or
                ' cancellation before slot 0 is read.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetMobileEntryCompletedEventHandler(ByVal sender As Object, ByVal e As GetMobileEntryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetMobileGridCompletedEventHandler(ByVal sender As Object, ByVal e As GetMobileGridCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub SaveMobileDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveMobileDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetMobileMenuCompletedEventHandler(ByVal sender As Object, ByVal e As GetMobileMenuCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetDataDBCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataDBCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetDataSysCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSysCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetDataDDCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataDDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetDataFromQueryCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataFromQueryCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub SaveDataCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub TestWebserviceCompletedEventHandler(ByVal sender As Object, ByVal e As TestWebserviceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub GetDatabasesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatabasesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub ExecuteDDCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteDDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")>  _
    Public Delegate Sub ExecuteUserDDCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteUserDDCompletedEventArgs)
End Namespace
