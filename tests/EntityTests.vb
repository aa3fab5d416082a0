Imports System.Data.Objects.DataClasses

''' <summary>
''' The entities are checked only in memory: their factory methods, the required-text checks, change
''' notifications and the links between subscriber, event and event type.
''' </summary>
Public Class EntityTests
    Private Shared Function NewSubscriber() As Event_Subscriber
        ' Arguments run id, name, e-mail, active, added by, date added, updated by, date updated;
        ' the values differ from one another, so a value stored in the wrong field shows up in the
        ' test below.
        Return Event_Subscriber.CreateEvent_Subscriber(7, "Ann", "ann@example.org", True, "admin", #1/2/2020#, "editor", #3/4/2021#)
    End Function

    Private Shared Function NewEventType() As tbh_Event_Type
        ' The same order as the subscriber's factory, with the type's name in place of name and
        ' e-mail.
        Return tbh_Event_Type.Createtbh_Event_Type(3, "Tasting", True, "admin", #1/2/2020#, "editor", #3/4/2021#)
    End Function

    <Fact>
    Public Sub CreateEvent_SubscriberKeepsEveryValue()
        Dim subscriber As Event_Subscriber = NewSubscriber()
        ' The two arrays are compared element by element, so swapping two arguments of the same
        ' type, such as the two user names or the two dates, fails here.
        Assert.Equal(New Object() {7, "Ann", "ann@example.org", True, "admin", #1/2/2020#, "editor", #3/4/2021#},
                     New Object() {subscriber.EventSubscriberId, subscriber.EventSubscriberName, subscriber.EventSubscriberEMail, subscriber.Active, subscriber.AddedBy, subscriber.DateAdded, subscriber.UpdatedBy, subscriber.DateUpdated})
        ' A new subscriber is linked to no event.
        Assert.Null(subscriber.Event)
    End Sub

    <Fact>
    Public Sub Createtbh_Event_TypeKeepsEveryValue()
        Dim eventType As tbh_Event_Type = NewEventType()
        Assert.Equal(New Object() {3, "Tasting", True, "admin", #1/2/2020#, "editor", #3/4/2021#},
                     New Object() {eventType.EventTypeId, eventType.EventType, eventType.Active, eventType.AddedBy, eventType.DateAdded, eventType.UpdatedBy, eventType.DateUpdated})
        ' The type's event collection exists from the start and is empty, not Nothing.
        Assert.Empty(eventType.tbh_Event)
    End Sub

    <Fact>
    Public Sub NothingForARequiredTextIsRefused()
        ' Nothing for any one of the subscriber's four text arguments makes the factory throw
        ' ConstraintException.
        Assert.Throws(Of ConstraintException)(Function() Event_Subscriber.CreateEvent_Subscriber(1, Nothing, "e", True, "a", Date.Now, "u", Date.Now))
        Assert.Throws(Of ConstraintException)(Function() Event_Subscriber.CreateEvent_Subscriber(1, "n", Nothing, True, "a", Date.Now, "u", Date.Now))
        Assert.Throws(Of ConstraintException)(Function() Event_Subscriber.CreateEvent_Subscriber(1, "n", "e", True, Nothing, Date.Now, "u", Date.Now))
        Assert.Throws(Of ConstraintException)(Function() Event_Subscriber.CreateEvent_Subscriber(1, "n", "e", True, "a", Date.Now, Nothing, Date.Now))
        Assert.Throws(Of ConstraintException)(Function() tbh_Event_Type.Createtbh_Event_Type(1, Nothing, True, "a", Date.Now, "u", Date.Now))
        Assert.Throws(Of ConstraintException)(Function() tbh_Event_Type.Createtbh_Event_Type(1, "t", True, "a", Date.Now, Nothing, Date.Now))
        Dim subscriber As Event_Subscriber = NewSubscriber()
        ' The property setter refuses Nothing as well, and the next line shows the old name is
        ' kept.
        Assert.Throws(Of ConstraintException)(Sub() subscriber.EventSubscriberName = Nothing)
        Assert.Equal("Ann", subscriber.EventSubscriberName)
    End Sub

    <Fact>
    Public Sub ASetReportsChangingBeforeChanged()
        Dim reports As New List(Of String)
        Dim subscriber As Event_Subscriber = NewSubscriber()
        Dim eventType As tbh_Event_Type = NewEventType()
        ' Handlers go on through the shared EntityObject base, so one list records the order of
        ' events across both entities.
        For Each entity As EntityObject In New EntityObject() {subscriber, eventType}
            AddHandler entity.PropertyChanging, Sub(sender, e) reports.Add("changing " & e.PropertyName)
            AddHandler entity.PropertyChanged, Sub(sender, e) reports.Add("changed " & e.PropertyName)
        Next
        subscriber.EventSubscriberEMail = "ann@example.com"
        eventType.EventType = "Concert"
        ' Each assignment raises PropertyChanging before PropertyChanged, both naming the
        ' property, and the first entity's pair ends before the second begins.
        Assert.Equal(New String() {"changing EventSubscriberEMail", "changed EventSubscriberEMail", "changing EventType", "changed EventType"}, reports)
    End Sub

    <Fact>
    Public Sub ASubscriberLinksToAnEventAndAnEventToItsType()
        Dim subscriber As Event_Subscriber = NewSubscriber()
        Dim eventType As tbh_Event_Type = NewEventType()
        Dim beerFest As New [Event]() With {.EventId = 11}
        subscriber.Event = beerFest
        eventType.tbh_Event.Add(beerFest)
        Assert.Same(beerFest, subscriber.EventReference.Value)
        Assert.Same(beerFest, Assert.Single(eventType.tbh_Event))
        ' Adding the event to eventType.tbh_Event also sets the other end: the event's reference,
        ' looked up by relationship name and target role, gives back eventType.
        Dim typeOfEvent As EntityReference(Of tbh_Event_Type) = CType(beerFest, IEntityWithRelationships).RelationshipManager.GetRelatedReference(Of tbh_Event_Type)("EntitiesModel.FK_tbh_Event_tbh_Event_Type", "tbh_Event_Type")
        Assert.Same(eventType, typeOfEvent.Value)
    End Sub

    <Fact>
    Public Sub NothingUnlinksThroughEventButNotThroughEventReference()
        Dim subscriber As Event_Subscriber = NewSubscriber()
        Dim beerFest As New [Event]()
        subscriber.Event = beerFest
        ' Assigning Nothing to EventReference keeps the link, while assigning Nothing to Event
        ' clears it and leaves a reference whose Value is Nothing.
        subscriber.EventReference = Nothing
        Assert.Same(beerFest, subscriber.Event)
        subscriber.Event = Nothing
        Assert.Null(subscriber.Event)
        Assert.Null(subscriber.EventReference.Value)
    End Sub
End Class
