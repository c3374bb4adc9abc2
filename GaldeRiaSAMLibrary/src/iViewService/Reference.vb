' Holds the data types and the client for a remote station, sensor and alarm service whose replies
' arrive as typed objects instead of text. The data contract classes are filled by the serializer
' through their property setters. Each setter raises PropertyChanged only when its stored value
' changes, so bound views refresh only on real changes. IiViewWCFServiceClient passes every call
' unchanged to its channel. Its read calls narrow step by step, each level adding one more
' identifier string to the argument list, and its two write calls take a writeKey in place of key.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace iViewService
    
    ''' <summary>
    ''' Name and Namespace must equal the contract the service writes; if either changes, incoming
    ''' Station elements no longer match this type. SerializableAttribute also lets field-based
    ''' formatters store the object, and those write the private fields, which is why the fields
    ''' carry their own attributes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Station", [Namespace]:="http://schemas.datacontract.org/2004/07/iViewWCFLibrary"),  _
     System.SerializableAttribute()>  _
    Public Class Station
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps field-based formatters from writing this object; only the data
        ''' contract serializer uses it, to carry elements this class does not know through a read
        ''' and write round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based formatter read a stream that lacks this field, leaving
        ''' it Nothing instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConnectionStatusField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GpsCoordinatesField As String
        
        ''' <summary>
        ''' Left at Date's default, DateTime.MinValue, when the reply has no LastData element,
        ''' because the serializer never calls the setter for an absent member.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastDataField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OnlineField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OsInAlarmField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReferenceNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StationNameField As String
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids; it has no DataMember attribute, so it
        ''' is never written as an element of its own.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Order given, the serializer writes members in ordinal alphabetical order:
        ''' ConnectionStatus, GpsCoordinates, LastData, Online, OsInAlarm, ReferenceNumber,
        ''' StationName. A renamed property changes both its element name and its position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ConnectionStatus() As String
            Get
                Return Me.ConnectionStatusField
            End Get
            Set
                ' ReferenceEquals compares instances, not text. Assigning a different String with
                ' the same characters still stores it and raises PropertyChanged. Assigning the
                ' same instance again, or Nothing over Nothing, does nothing.
                If (Object.ReferenceEquals(Me.ConnectionStatusField, value) <> true) Then
                    Me.ConnectionStatusField = value
                    Me.RaisePropertyChanged("ConnectionStatus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GpsCoordinates() As String
            Get
                Return Me.GpsCoordinatesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GpsCoordinatesField, value) <> true) Then
                    Me.GpsCoordinatesField = value
                    Me.RaisePropertyChanged("GpsCoordinates")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastData() As Date
            Get
                Return Me.LastDataField
            End Get
            Set
                ' Date.Equals compares ticks only, so a value that differs just in Kind (Utc
                ' against Local, same ticks) counts as unchanged. It is neither stored nor
                ' announced, and the old Kind stays.
                If (Me.LastDataField.Equals(value) <> true) Then
                    Me.LastDataField = value
                    Me.RaisePropertyChanged("LastData")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Online() As Boolean
            Get
                Return Me.OnlineField
            End Get
            Set
                ' The event fires only when the flag actually flips, for example False to True;
                ' setting True over True raises nothing.
                If (Me.OnlineField.Equals(value) <> true) Then
                    Me.OnlineField = value
                    Me.RaisePropertyChanged("Online")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OsInAlarm() As Boolean
            Get
                Return Me.OsInAlarmField
            End Get
            Set
                If (Me.OsInAlarmField.Equals(value) <> true) Then
                    Me.OsInAlarmField = value
                    Me.RaisePropertyChanged("OsInAlarm")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ReferenceNumber is the string that identifies this station in the client's
        ''' stationReferenceNumber arguments and in Alarm.StationReferenceNumber.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReferenceNumber() As String
            Get
                Return Me.ReferenceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReferenceNumberField, value) <> true) Then
                    Me.ReferenceNumberField = value
                    Me.RaisePropertyChanged("ReferenceNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StationName() As String
            Get
                Return Me.StationNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StationNameField, value) <> true) Then
                    Me.StationNameField = value
                    Me.RaisePropertyChanged("StationName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised synchronously on the thread that runs the setter, including while the serializer
        ''' fills a new object; a handler attached afterwards sees only later changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters called during
        ''' deserialization cost only the comparison and the assignment.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Describes one sensor. Its Is flags are independent Booleans, so any combination can arrive,
    ''' and nothing in this class checks them against each other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Sensor", [Namespace]:="http://schemas.datacontract.org/2004/07/iViewWCFLibrary"),  _
     System.SerializableAttribute()>  _
    Public Class Sensor
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Short here, while Alarm.AlarmPriority is Byte: a sensor priority of 300 fits this field,
        ''' but it could not be held by an Alarm (0 to 255).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AlarmPriorityField As Short
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HasLogsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsAlarmField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsControlField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsRTCField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsResetField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsSetPointField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsWritableField As Boolean
        
        ''' <summary>
        ''' A String like the sensorNumber arguments of the client calls, so it can be passed back
        ''' without conversion; leading zeros or letters are kept as sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SensorNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SensorTextField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnitField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal ordering puts uppercase before lowercase, so IsRTC is written before IsReset
        ''' ('T' sorts before 'e'), with AlarmPriority first and Unit last.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AlarmPriority() As Short
            Get
                Return Me.AlarmPriorityField
            End Get
            Set
                ' Short.Equals compares values: setting 2 over 2 is ignored, while 2 to 3 stores
                ' the value and raises AlarmPriority.
                If (Me.AlarmPriorityField.Equals(value) <> true) Then
                    Me.AlarmPriorityField = value
                    Me.RaisePropertyChanged("AlarmPriority")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HasLogs() As Boolean
            Get
                Return Me.HasLogsField
            End Get
            Set
                If (Me.HasLogsField.Equals(value) <> true) Then
                    Me.HasLogsField = value
                    Me.RaisePropertyChanged("HasLogs")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsAlarm() As Boolean
            Get
                Return Me.IsAlarmField
            End Get
            Set
                If (Me.IsAlarmField.Equals(value) <> true) Then
                    Me.IsAlarmField = value
                    Me.RaisePropertyChanged("IsAlarm")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsControl() As Boolean
            Get
                Return Me.IsControlField
            End Get
            Set
                If (Me.IsControlField.Equals(value) <> true) Then
                    Me.IsControlField = value
                    Me.RaisePropertyChanged("IsControl")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsRTC() As Boolean
            Get
                Return Me.IsRTCField
            End Get
            Set
                If (Me.IsRTCField.Equals(value) <> true) Then
                    Me.IsRTCField = value
                    Me.RaisePropertyChanged("IsRTC")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsReset() As Boolean
            Get
                Return Me.IsResetField
            End Get
            Set
                If (Me.IsResetField.Equals(value) <> true) Then
                    Me.IsResetField = value
                    Me.RaisePropertyChanged("IsReset")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsSetPoint() As Boolean
            Get
                Return Me.IsSetPointField
            End Get
            Set
                If (Me.IsSetPointField.Equals(value) <> true) Then
                    Me.IsSetPointField = value
                    Me.RaisePropertyChanged("IsSetPoint")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsWritable arrives from the service only; the client's SetDigitalSensorValue and
        ''' SetAnalogueSensorValue send their requests without checking it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsWritable() As Boolean
            Get
                Return Me.IsWritableField
            End Get
            Set
                If (Me.IsWritableField.Equals(value) <> true) Then
                    Me.IsWritableField = value
                    Me.RaisePropertyChanged("IsWritable")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SensorNumber() As String
            Get
                Return Me.SensorNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SensorNumberField, value) <> true) Then
                    Me.SensorNumberField = value
                    Me.RaisePropertyChanged("SensorNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SensorText() As String
            Get
                Return Me.SensorTextField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SensorTextField, value) <> true) Then
                    Me.SensorTextField = value
                    Me.RaisePropertyChanged("SensorText")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Unit() As String
            Get
                Return Me.UnitField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UnitField, value) <> true) Then
                    Me.UnitField = value
                    Me.RaisePropertyChanged("Unit")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One timestamped sample, returned in arrays by GetHistoricData. It has the same
    ''' change-notification and extension-data pattern as the other contracts.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="HistoricData", [Namespace]:="http://schemas.datacontract.org/2004/07/iViewWCFLibrary"),  _
     System.SerializableAttribute()>  _
    Public Class HistoricData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TimeStampField As Date
        
        ''' <summary>
        ''' The sample travels as text, whatever the sensor measures, so callers must parse it; it
        ''' is Nothing when the element is absent or nil.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TimeStamp() As Date
            Get
                Return Me.TimeStampField
            End Get
            Set
                If (Me.TimeStampField.Equals(value) <> true) Then
                    Me.TimeStampField = value
                    Me.RaisePropertyChanged("TimeStamp")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                ' Inside this Set, value is the implicit setter parameter, and it shadows the
                ' property Value because VB names ignore case; the field has to be reached as
                ' Me.ValueField.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One alarm event. It is linked to a station and a sensor only through the
    ''' StationReferenceNumber and SensorNumber strings, so matching alarms to objects means
    ''' comparing them with Station.ReferenceNumber and Sensor.SensorNumber.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Alarm", [Namespace]:="http://schemas.datacontract.org/2004/07/iViewWCFLibrary"),  _
     System.SerializableAttribute()>  _
    Public Class Alarm
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Byte, so priorities run from 0 to 255; a wire value outside that range cannot be stored
        ''' here and the reply fails to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AlarmPriorityField As Byte
        
        ''' <summary>
        ''' IsAcive and IsInactive are separate members sent independently. Both can be True or both
        ''' False, and this class does not derive one from the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsAciveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsConfirmedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsForwardedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsInactiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SensorNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StationReferenceNumberField As String
        
        ''' <summary>
        ''' Left at DateTime.MinValue when the element is missing, the same as the other Date
        ''' members.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TimeStampField As Date
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AlarmPriority() As Byte
            Get
                Return Me.AlarmPriorityField
            End Get
            Set
                If (Me.AlarmPriorityField.Equals(value) <> true) Then
                    Me.AlarmPriorityField = value
                    Me.RaisePropertyChanged("AlarmPriority")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The property name is also the element name on the wire, so renaming IsAcive without
        ''' setting DataMember's Name would stop it matching what the service sends.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsAcive() As Boolean
            Get
                Return Me.IsAciveField
            End Get
            Set
                If (Me.IsAciveField.Equals(value) <> true) Then
                    Me.IsAciveField = value
                    Me.RaisePropertyChanged("IsAcive")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsConfirmed() As Boolean
            Get
                Return Me.IsConfirmedField
            End Get
            Set
                If (Me.IsConfirmedField.Equals(value) <> true) Then
                    Me.IsConfirmedField = value
                    Me.RaisePropertyChanged("IsConfirmed")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsForwarded() As Boolean
            Get
                Return Me.IsForwardedField
            End Get
            Set
                If (Me.IsForwardedField.Equals(value) <> true) Then
                    Me.IsForwardedField = value
                    Me.RaisePropertyChanged("IsForwarded")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsInactive() As Boolean
            Get
                Return Me.IsInactiveField
            End Get
            Set
                If (Me.IsInactiveField.Equals(value) <> true) Then
                    Me.IsInactiveField = value
                    Me.RaisePropertyChanged("IsInactive")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SensorNumber() As String
            Get
                Return Me.SensorNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SensorNumberField, value) <> true) Then
                    Me.SensorNumberField = value
                    Me.RaisePropertyChanged("SensorNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StationReferenceNumber() As String
            Get
                Return Me.StationReferenceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StationReferenceNumberField, value) <> true) Then
                    Me.StationReferenceNumberField = value
                    Me.RaisePropertyChanged("StationReferenceNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TimeStamp() As Date
            Get
                Return Me.TimeStampField
            End Get
            Set
                If (Me.TimeStampField.Equals(value) <> true) Then
                    Me.TimeStampField = value
                    Me.RaisePropertyChanged("TimeStamp")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Customer is one entry of GetCustomers: the prefix that every other call takes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Customer", [Namespace]:="http://schemas.datacontract.org/2004/07/iViewWCFLibrary"),  _
     System.SerializableAttribute()>  _
    Public Class Customer
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' CustomerPrefix is the only data member, so a Customer element with no children gives an
        ''' object whose CustomerPrefix is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomerPrefixField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CustomerPrefix() As String
            Get
                Return Me.CustomerPrefixField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CustomerPrefixField, value) <> true) Then
                    Me.CustomerPrefixField = value
                    Me.RaisePropertyChanged("CustomerPrefix")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each instance owns one channel, opened on the first call. After a communication fault the
    ''' channel is Faulted and every later call throws, so the client must be aborted and rebuilt.
    ''' Closing it when done is the caller's job.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class IiViewWCFServiceClient
        Inherits System.ServiceModel.ClientBase(Of GaldeRia.SAM.Library.iViewService.IiViewWCFService)
        Implements GaldeRia.SAM.Library.iViewService.IiViewWCFService
        
        ''' <summary>
        ''' Reads the endpoint for this contract from the application configuration and throws if
        ''' there is none, or more than one to choose from.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named endpoint from configuration, which is needed when several endpoints share
        ''' this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviours of the named endpoint but replaces its address with the
        ''' given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client from code alone, with no configuration file consulted, the same way
        ''' the AquaView client is built.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Returns one Customer object; the prefix string passed here is the same one the station,
        ''' sensor, value and alarm calls take as customerPrefix.
        ''' </summary>
        Public Function GetCustomer(ByVal key As String, ByVal customerPrefix As String) As Customer Implements IiViewWCFService.GetCustomer
            Return MyBase.Channel.GetCustomer(key, customerPrefix)
        End Function
        
        ''' <summary>
        ''' key is the only argument. The reply is an array, and the serializer can yield an empty
        ''' array or Nothing, so check both before indexing.
        ''' </summary>
        Public Function GetCustomers(ByVal key As String) As Customer() Implements IiViewWCFService.GetCustomers
            Return MyBase.Channel.GetCustomers(key)
        End Function
        
        ''' <summary>
        ''' Adds stationReferenceNumber to the customer-level arguments; the result is a single
        ''' Station, or Nothing if the reply carries none.
        ''' </summary>
        Public Function GetStation(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String) As Station Implements IiViewWCFService.GetStation
            Return MyBase.Channel.GetStation(key, customerPrefix, stationReferenceNumber)
        End Function
        
        Public Function GetStations(ByVal key As String, ByVal customerPrefix As String) As Station() Implements IiViewWCFService.GetStations
            Return MyBase.Channel.GetStations(key, customerPrefix)
        End Function
        
        ''' <summary>
        ''' The deepest read level takes four strings in fixed order: key, customerPrefix,
        ''' stationReferenceNumber, sensorNumber. Swapping two identifiers still compiles, since all
        ''' are String.
        ''' </summary>
        Public Function GetSensor(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String) As Sensor Implements IiViewWCFService.GetSensor
            Return MyBase.Channel.GetSensor(key, customerPrefix, stationReferenceNumber, sensorNumber)
        End Function
        
        Public Function GetSensors(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String) As Sensor() Implements IiViewWCFService.GetSensors
            Return MyBase.Channel.GetSensors(key, customerPrefix, stationReferenceNumber)
        End Function
        
        ''' <summary>
        ''' The value comes back as a String with no conversion, the same text form
        ''' HistoricData.Value uses.
        ''' </summary>
        Public Function GetValue(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String) As String Implements IiViewWCFService.GetValue
            Return MyBase.Channel.GetValue(key, customerPrefix, stationReferenceNumber, sensorNumber)
        End Function
        
        ''' <summary>
        ''' The date is split into day, month and year Integers with no check in the client. Day 31
        ''' with month 2 is sent as given, and the service decides what it means.
        ''' </summary>
        Public Function GetHistoricData(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As HistoricData() Implements IiViewWCFService.GetHistoricData
            Return MyBase.Channel.GetHistoricData(key, customerPrefix, stationReferenceNumber, sensorNumber, day, month, year)
        End Function
        
        ''' <summary>
        ''' The alarm reads come in three scopes: customer, station and sensor. Each wider scope
        ''' drops the trailing identifier of the narrower one and keeps the same day, month and year
        ''' arguments.
        ''' </summary>
        Public Function GetAlarmsByCustomer(ByVal key As String, ByVal customerPrefix As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByCustomer
            Return MyBase.Channel.GetAlarmsByCustomer(key, customerPrefix, day, month, year)
        End Function
        
        Public Function GetAlarmsByStation(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByStation
            Return MyBase.Channel.GetAlarmsByStation(key, customerPrefix, stationReferenceNumber, day, month, year)
        End Function
        
        Public Function GetAlarmsBySensor(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsBySensor
            Return MyBase.Channel.GetAlarmsBySensor(key, customerPrefix, stationReferenceNumber, sensorNumber, day, month, year)
        End Function
        
        ''' <summary>
        ''' The Since variants add hours, minutes and seconds to the split date: for 14:05:00, pass
        ''' hours 14, minutes 5, seconds 0. Values such as minutes 75 are not normalised before
        ''' sending.
        ''' </summary>
        Public Function GetAlarmsByCustomerSince(ByVal key As String, ByVal customerPrefix As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByCustomerSince
            Return MyBase.Channel.GetAlarmsByCustomerSince(key, customerPrefix, day, month, year, hours, minutes, seconds)
        End Function
        
        Public Function GetAlarmsByStationSince(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsByStationSince
            Return MyBase.Channel.GetAlarmsByStationSince(key, customerPrefix, stationReferenceNumber, day, month, year, hours, minutes, seconds)
        End Function
        
        Public Function GetAlarmsBySensorSince(ByVal key As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal day As Integer, ByVal month As Integer, ByVal year As Integer, ByVal hours As Integer, ByVal minutes As Integer, ByVal seconds As Integer) As Alarm() Implements IiViewWCFService.GetAlarmsBySensorSince
            Return MyBase.Channel.GetAlarmsBySensorSince(key, customerPrefix, stationReferenceNumber, sensorNumber, day, month, year, hours, minutes, seconds)
        End Function
        
        ''' <summary>
        ''' Write calls take writeKey in place of key. The Boolean is whatever the service returns,
        ''' while a channel failure throws an exception instead of yielding False.
        ''' </summary>
        Public Function SetDigitalSensorValue(ByVal writeKey As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal value As Boolean) As Boolean Implements IiViewWCFService.SetDigitalSensorValue
            Return MyBase.Channel.SetDigitalSensorValue(writeKey, customerPrefix, stationReferenceNumber, sensorNumber, value)
        End Function
        
        ''' <summary>
        ''' This follows the same path as SetDigitalSensorValue but carries a Double. The value is
        ''' sent without any range or unit check against the sensor's Unit or IsWritable.
        ''' </summary>
        Public Function SetAnalogueSensorValue(ByVal writeKey As String, ByVal customerPrefix As String, ByVal stationReferenceNumber As String, ByVal sensorNumber As String, ByVal value As Double) As Boolean Implements IiViewWCFService.SetAnalogueSensorValue
            Return MyBase.Channel.SetAnalogueSensorValue(writeKey, customerPrefix, stationReferenceNumber, sensorNumber, value)
        End Function
    End Class
End Namespace
