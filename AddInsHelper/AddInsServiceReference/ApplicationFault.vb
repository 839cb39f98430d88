Option Strict On
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Runtime.Serialization


Namespace AddInsServiceReference
    
    ''' <summary>
    ''' Carries a single text message as a WCF data contract named ApplicationFault, serialized
    ''' under the given contract name and namespace. Members that the data contract serializer reads
    ''' but this class does not declare are kept in ExtensionData and written back on
    ''' reserialization. Setting TestMessage notifies PropertyChanged listeners when the value
    ''' changes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/GalleVikLogManager"),  _
     System.SerializableAttribute()>  _
    Public Class ApplicationFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from Serializable-style formatting, so any preserved unknown contract members
        ''' are lost on that path.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Lets Serializable-style deserialization accept data lacking this field, leaving it
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TestMessageField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TestMessage() As String
            Get
                Return Me.TestMessageField
            End Get
            Set
                ' The comparison is by reference, so a different string instance with identical
                ' text still raises the event, while Nothing replacing Nothing does not.
                If (Object.ReferenceEquals(Me.TestMessageField, value) <> true) Then
                    Me.TestMessageField = value
                    Me.RaisePropertyChanged("TestMessage")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' With no subscribers, RaiseEvent does nothing.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
