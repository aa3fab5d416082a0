Imports System.ComponentModel
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Data.Common.DbDataRecord
Imports System.Runtime.Serialization
Imports System.Xml.Serialization
<Assembly: EdmSchema()>
<Assembly: EdmRelationship("EntitiesModel", "FK_tbh_Event_Subscriber_tbh_Event", "tbh_Event", Global.System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType([Event]), "Event_Subscriber", Global.System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType(Event_Subscriber))>
<Assembly: EdmRelationship("EntitiesModel", "FK_tbh_Event_tbh_Event_Type", "tbh_Event_Type", Global.System.Data.Metadata.Edm.RelationshipMultiplicity.One, GetType(tbh_Event_Type), "tbh_Event", Global.System.Data.Metadata.Edm.RelationshipMultiplicity.Many, GetType([Event]))>
''' <Summary>
''' There are no comments for [EntitiesModel][Event_Subscriber] in the schema.
''' 
''' </Summary>
<EdmEntityType(Name:="Event_Subscriber", NamespaceName:="EntitiesModel"), Serializable(), DataContract(IsReference:=true)> _
Public Class Event_Subscriber
    Inherits EntityObject
#Region "Factory Method"
    ''' <Summary>
    ''' Create a new [EntitiesModel][Event_Subscriber] object.
    ''' 
    ''' </Summary>
    ''' <param name="eventSubscriberId">Initial value of the [EventSubscriberId] property.
    ''' </param><param name="eventSubscriberName">Initial value of the [EventSubscriberName] property.
    ''' </param><param name="eventSubscriberEMail">Initial value of the [EventSubscriberEMail] property.
    ''' </param><param name="active">Initial value of the [Active] property.
    ''' </param><param name="addedBy">Initial value of the [AddedBy] property.
    ''' </param><param name="dateAdded">Initial value of the [DateAdded] property.
    ''' </param><param name="updatedBy">Initial value of the [UpdatedBy] property.
    ''' </param><param name="dateUpdated">Initial value of the [DateUpdated] property.
    ''' </param>
    Public Shared Function CreateEvent_Subscriber(ByVal eventSubscriberId As Global.System.Int32, ByVal eventSubscriberName As Global.System.String, ByVal eventSubscriberEMail As Global.System.String, ByVal active As Global.System.Boolean, ByVal addedBy As Global.System.String, ByVal dateAdded As Global.System.DateTime, ByVal updatedBy As Global.System.String, ByVal dateUpdated As Global.System.DateTime) As Event_Subscriber
        ' Each value goes through its property setter, so a Nothing name, e-mail or user name
        ' throws here just as it would on direct assignment. The result is detached from any
        ' context and has no Event linked.
        Dim eventSubscriber As New Event_Subscriber()
        eventSubscriber.EventSubscriberId = eventSubscriberId
        eventSubscriber.EventSubscriberName = eventSubscriberName
        eventSubscriber.EventSubscriberEMail = eventSubscriberEMail
        eventSubscriber.Active = active
        eventSubscriber.AddedBy = addedBy
        eventSubscriber.DateAdded = dateAdded
        eventSubscriber.UpdatedBy = updatedBy
        eventSubscriber.DateUpdated = dateUpdated
        Return eventSubscriber
    End Function
#End Region
#Region "Primitive Properties"
    ''' <Summary>
    ''' There are no comments for Property EventSubscriberId in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(EntityKeyProperty:=true, IsNullable:=false), DataMember()> _
    Public Property EventSubscriberId() As Global.System.Int32
        Get
            Return Me._EventSubscriberId
        End Get
        Set(ByVal value As Global.System.Int32)
            ' Changing must be reported before the field is written so that the context can keep
            ' the original value. Changed is reported afterwards to mark the property as modified.
            ' If either call is dropped or the two are swapped, the change is not tracked for the
            ' next save. This is the entity key, and once the object is tracked by a context the
            ' framework rejects changing it.
            Me.ReportPropertyChanging("EventSubscriberId")
            Me._EventSubscriberId = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("EventSubscriberId")
        End Set
    End Property
    Private _EventSubscriberId As Global.System.Int32

    ''' <Summary>
    ''' There are no comments for Property EventSubscriberName in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property EventSubscriberName() As Global.System.String
        Get
            Return Me._EventSubscriberName
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("EventSubscriberName")
            ' Passing false marks the value as non-nullable, so assigning Nothing throws a
            ' ConstraintException before the field is written.
            Me._EventSubscriberName = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("EventSubscriberName")
        End Set
    End Property
    Private _EventSubscriberName As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property EventSubscriberEMail in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property EventSubscriberEMail() As Global.System.String
        Get
            Return Me._EventSubscriberEMail
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("EventSubscriberEMail")
            ' The non-null rule applies here too: an e-mail of Nothing throws.
            Me._EventSubscriberEMail = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("EventSubscriberEMail")
        End Set
    End Property
    Private _EventSubscriberEMail As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property Active in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property Active() As Global.System.Boolean
        Get
            Return Me._Active
        End Get
        Set(ByVal value As Global.System.Boolean)
            Me.ReportPropertyChanging("Active")
            Me._Active = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("Active")
        End Set
    End Property
    Private _Active As Global.System.Boolean

    ''' <Summary>
    ''' There are no comments for Property AddedBy in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property AddedBy() As Global.System.String
        Get
            Return Me._AddedBy
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("AddedBy")
            ' A Nothing user name throws here. Both audit user fields must be set even on a new
            ' record, because the factory requires UpdatedBy as well.
            Me._AddedBy = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("AddedBy")
        End Set
    End Property
    Private _AddedBy As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property DateAdded in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property DateAdded() As Global.System.DateTime
        Get
            Return Me._DateAdded
        End Get
        Set(ByVal value As Global.System.DateTime)
            Me.ReportPropertyChanging("DateAdded")
            ' DateTime is a value type, so no null check applies and any value is accepted,
            ' including the default DateTime.MinValue.
            Me._DateAdded = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("DateAdded")
        End Set
    End Property
    Private _DateAdded As Global.System.DateTime

    ''' <Summary>
    ''' There are no comments for Property UpdatedBy in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property UpdatedBy() As Global.System.String
        Get
            Return Me._UpdatedBy
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("UpdatedBy")
            Me._UpdatedBy = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("UpdatedBy")
        End Set
    End Property
    Private _UpdatedBy As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property DateUpdated in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property DateUpdated() As Global.System.DateTime
        Get
            Return Me._DateUpdated
        End Get
        Set(ByVal value As Global.System.DateTime)
            Me.ReportPropertyChanging("DateUpdated")
            Me._DateUpdated = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("DateUpdated")
        End Set
    End Property
    Private _DateUpdated As Global.System.DateTime

#End Region
#Region "Navigation Properties"
    ''' <Summary>
    ''' There are no comments for tbh_Event in the schema.
    ''' 
    ''' </Summary>
    <XmlIgnore(), SoapIgnore(), DataMember(), EdmRelationshipNavigationProperty("EntitiesModel", "FK_tbh_Event_Subscriber_tbh_Event", "tbh_Event")> _
    Public Property [Event]() As [Event]
        Get
            ' Returns Nothing while the related event is neither loaded nor attached, because this
            ' getter does not fetch it. Assigning Nothing breaks the link to the event. Event is
            ' bracketed because it is a Visual Basic keyword.
            Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of [Event])("EntitiesModel.FK_tbh_Event_Subscriber_tbh_Event", "tbh_Event").Value
        End Get
        Set(ByVal value As [Event])
            CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of [Event])("EntitiesModel.FK_tbh_Event_Subscriber_tbh_Event", "tbh_Event").Value = value
        End Set
    End Property
    ''' <Summary>
    ''' There are no comments for tbh_Event in the schema.
    ''' 
    ''' </Summary>
    <Browsable(false), DataMember()> _
    Public Property EventReference() As EntityReference(Of [Event])
        Get
            ' Exposes the reference itself so callers can check IsLoaded or call Load before
            ' reading Event. The relationship manager owns this reference and hands back the one
            ' it holds for this entity.
            Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of [Event])("EntitiesModel.FK_tbh_Event_Subscriber_tbh_Event", "tbh_Event")
        End Get
        Set(ByVal value As EntityReference(Of [Event]))
            ' A Nothing value is ignored, and the current reference stays in place. A non-null
            ' reference is adopted through InitializeRelatedReference, as happens when a
            ' serializer rebuilds the object.
            If Not (value Is Nothing) Then
                CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedReference(Of [Event])("EntitiesModel.FK_tbh_Event_Subscriber_tbh_Event", "tbh_Event", value)
            End If
        End Set
    End Property
#End Region
End Class
''' <Summary>
''' There are no comments for [EntitiesModel][tbh_Event_Type] in the schema.
''' 
''' </Summary>
<EdmEntityType(Name:="tbh_Event_Type", NamespaceName:="EntitiesModel"), Serializable(), DataContract(IsReference:=true)> _
Public Class tbh_Event_Type
    Inherits EntityObject
#Region "Factory Method"
    ''' <Summary>
    ''' Create a new [EntitiesModel][tbh_Event_Type] object.
    ''' 
    ''' </Summary>
    ''' <param name="eventTypeId">Initial value of the [EventTypeId] property.
    ''' </param><param name="eventType">Initial value of the [EventType] property.
    ''' </param><param name="active">Initial value of the [Active] property.
    ''' </param><param name="addedBy">Initial value of the [AddedBy] property.
    ''' </param><param name="dateAdded">Initial value of the [DateAdded] property.
    ''' </param><param name="updatedBy">Initial value of the [UpdatedBy] property.
    ''' </param><param name="dateUpdated">Initial value of the [DateUpdated] property.
    ''' </param>
    Public Shared Function Createtbh_Event_Type(ByVal eventTypeId As Global.System.Int32, ByVal eventType As Global.System.String, ByVal active As Global.System.Boolean, ByVal addedBy As Global.System.String, ByVal dateAdded As Global.System.DateTime, ByVal updatedBy As Global.System.String, ByVal dateUpdated As Global.System.DateTime) As tbh_Event_Type
        ' Each value goes through its property setter, so a Nothing type name or user name throws
        ' here. The new type is detached, and its tbh_Event collection starts empty.
        Dim newEventType As New tbh_Event_Type()
        newEventType.EventTypeId = eventTypeId
        newEventType.EventType = eventType
        newEventType.Active = active
        newEventType.AddedBy = addedBy
        newEventType.DateAdded = dateAdded
        newEventType.UpdatedBy = updatedBy
        newEventType.DateUpdated = dateUpdated
        Return newEventType
    End Function
#End Region
#Region "Primitive Properties"
    ''' <Summary>
    ''' There are no comments for Property EventTypeId in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(EntityKeyProperty:=true, IsNullable:=false), DataMember()> _
    Public Property EventTypeId() As Global.System.Int32
        Get
            Return Me._EventTypeId
        End Get
        Set(ByVal value As Global.System.Int32)
            Me.ReportPropertyChanging("EventTypeId")
            ' Key property: once the object is tracked by a context, changing this value is
            ' rejected.
            Me._EventTypeId = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("EventTypeId")
        End Set
    End Property
    Private _EventTypeId As Global.System.Int32

    ''' <Summary>
    ''' There are no comments for Property EventType in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property EventType() As Global.System.String
        Get
            Return Me._EventType
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("EventType")
            ' The same non-null rule applies: Nothing throws before the field is written.
            Me._EventType = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("EventType")
        End Set
    End Property
    Private _EventType As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property Active in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property Active() As Global.System.Boolean
        Get
            Return Me._Active
        End Get
        Set(ByVal value As Global.System.Boolean)
            Me.ReportPropertyChanging("Active")
            Me._Active = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("Active")
        End Set
    End Property
    Private _Active As Global.System.Boolean

    ''' <Summary>
    ''' There are no comments for Property AddedBy in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property AddedBy() As Global.System.String
        Get
            Return Me._AddedBy
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("AddedBy")
            Me._AddedBy = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("AddedBy")
        End Set
    End Property
    Private _AddedBy As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property DateAdded in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property DateAdded() As Global.System.DateTime
        Get
            Return Me._DateAdded
        End Get
        Set(ByVal value As Global.System.DateTime)
            Me.ReportPropertyChanging("DateAdded")
            Me._DateAdded = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("DateAdded")
        End Set
    End Property
    Private _DateAdded As Global.System.DateTime

    ''' <Summary>
    ''' There are no comments for Property UpdatedBy in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property UpdatedBy() As Global.System.String
        Get
            Return Me._UpdatedBy
        End Get
        Set(ByVal value As Global.System.String)
            Me.ReportPropertyChanging("UpdatedBy")
            Me._UpdatedBy = StructuralObject.SetValidValue(value, false)
            Me.ReportPropertyChanged("UpdatedBy")
        End Set
    End Property
    Private _UpdatedBy As Global.System.String

    ''' <Summary>
    ''' There are no comments for Property DateUpdated in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(IsNullable:=false), DataMember()> _
    Public Property DateUpdated() As Global.System.DateTime
        Get
            Return Me._DateUpdated
        End Get
        Set(ByVal value As Global.System.DateTime)
            Me.ReportPropertyChanging("DateUpdated")
            Me._DateUpdated = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("DateUpdated")
        End Set
    End Property
    Private _DateUpdated As Global.System.DateTime

#End Region
#Region "Navigation Properties"
    ''' <Summary>
    ''' There are no comments for tbh_Event in the schema.
    ''' 
    ''' </Summary>
    <XmlIgnore(), SoapIgnore(), DataMember(), EdmRelationshipNavigationProperty("EntitiesModel", "FK_tbh_Event_tbh_Event_Type", "tbh_Event")> _
    Public Property tbh_Event() As EntityCollection(Of [Event])
        Get
            ' The collection stays empty until its events are loaded or added. The relationship
            ' manager owns it, so changes made through it are seen by the context.
            Return CType(Me, IEntityWithRelationships).RelationshipManager.GetRelatedCollection(Of [Event])("EntitiesModel.FK_tbh_Event_tbh_Event_Type", "tbh_Event")
        End Get
        Set(ByVal value As EntityCollection(Of [Event]))
            ' A Nothing value is ignored, and the existing collection stays in place. A non-null
            ' collection is adopted through InitializeRelatedCollection, as happens during
            ' deserialization.
            If Not (value Is Nothing) Then
                CType(Me, IEntityWithRelationships).RelationshipManager.InitializeRelatedCollection(Of [Event])("EntitiesModel.FK_tbh_Event_tbh_Event_Type", "tbh_Event", value)
            End If
        End Set
    End Property
#End Region
End Class
''' <Summary>
''' There are no comments for [EntitiesModel][Event] in the schema.
''' 
''' </Summary>
<EdmEntityType(Name:="Event", NamespaceName:="EntitiesModel"), Serializable(), DataContract(IsReference:=true)> _
Public Class [Event]
    Inherits EntityObject
#Region "Primitive Properties"
    ''' <Summary>
    ''' There are no comments for Property EventId in the schema.
    ''' 
    ''' </Summary>
    <EdmScalarProperty(EntityKeyProperty:=true, IsNullable:=false), DataMember()> _
    Public Property EventId() As Global.System.Int32
        Get
            Return Me._EventId
        End Get
        Set(ByVal value As Global.System.Int32)
            Me.ReportPropertyChanging("EventId")
            Me._EventId = StructuralObject.SetValidValue(value)
            Me.ReportPropertyChanged("EventId")
        End Set
    End Property
    Private _EventId As Global.System.Int32
#End Region
End Class
