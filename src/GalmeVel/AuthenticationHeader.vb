' Holds a username and password as an XML-serializable object whose two properties notify
' listeners through INotifyPropertyChanged whenever they are assigned.
Option Strict On
Option Explicit On


Namespace GalmeVel
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class AuthenticationHeader
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private usernameField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' Order 0 and 1 place Username before Password in the serialized XML, both inside the
        ''' namespace declared on the type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                ' The event fires on every assignment, including one that stores the same value
                ' again.
                Me.usernameField = value
                Me.RaisePropertyChanged("Username")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
                Me.RaisePropertyChanged("Password")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' When no handlers are attached, RaiseEvent does nothing, so a property can be set
            ' before anyone subscribes without raising an error.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
