Option Strict On
Option Explicit On


Namespace ProductRequestService
    
    ''' <summary>
    ''' Wire contract for one catalog product. The contract name and namespace must match the
    ''' service's, or received elements are not mapped onto this type and the record arrives empty.
    ''' Unknown members from a newer service are kept in ExtensionData and sent back unchanged when
    ''' the object is serialized again.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "3.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Product", [Namespace]:="http://schemas.datacontract.org/2004/07/DRABELIO.Framework"),  _
     System.SerializableAttribute()>  _
    Public Class Product
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Binary serialization skips this field, so a binary copy of the object loses any unknown
        ''' members kept for the service.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream that lacks this field. The
        ''' same applies to every field below, which then keeps its default: Nothing for strings, 0
        ''' for NumberOfDiscs.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ASINField As String
        
        ''' <summary>
        ''' Binary serialization writes and reads this field directly under its own name, not
        ''' through the Author property. Renaming the field therefore breaks existing binary
        ''' streams, even though the data contract element name comes from the property and stays
        ''' Author.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AuthorField As String
        
        ''' <summary>
        ''' Binary deserialization fills this and every other backing field without going through
        ''' the setters, so values restored that way raise no PropertyChanged event.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AverageReviewField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BabyRegistryLinkField As String
        
        ''' <summary>
        ''' Held as text like the other identifiers, so an identifier that looks numeric keeps any
        ''' leading zeros; nothing converts or trims it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CategoryIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DetailPageUrlField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DimensionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FeaturesField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FormatField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ISBNField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ISBN13Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImageURLField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LanguageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ManufacturerField As String
        
        ''' <summary>
        ''' Unlike the string fields, this one can never hold Nothing. A Product created with New
        ''' starts at 0 here, while every string field starts at Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberOfDiscsField As Integer
        
        ''' <summary>
        ''' Stored as a String, although NumberOfDiscsField is an Integer. The two counts follow
        ''' different empty-value rules: Nothing here, 0 there.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberOfReviewsField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PublicationDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PublisherField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReleaseDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReviewPageLinkField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SKUField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShippingInfoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TechDetailLinkField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TellaFriendLinkField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UPCField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeddingRegistryLinkField As String
        
        ''' <summary>
        ''' A field added after this one needs OptionalField too. Without it, deserializing a binary
        ''' stream written before the field existed fails instead of leaving the field at its
        ''' default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WishListLinkField As String
        
        ''' <summary>
        ''' Hidden from property grids. It only carries round-trip data for the serializer.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Holds Nothing on an instance made with New; data-contract deserialization
                ' assigns it through the setter below while reading.
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data members, this setter neither compares values nor raises
                ' PropertyChanged, so replacing or clearing the extension data is silent. Setting
                ' it to Nothing drops whatever unknown members would otherwise be written back to
                ' the service.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember with no Name uses the property name as the element name, so renaming a
        ''' property changes the wire format. Without an explicit Order, the serializer writes
        ''' members in ordinal name order, so ISBN13 comes before ImageURL and SKU before
        ''' ShippingInfo.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ASIN() As String
            Get
                ' When the received element is absent, the serializer does not call the setter, so
                ' this stays Nothing. An empty element yields an empty string instead, and callers
                ' that care about the difference must check for both.
                Return Me.ASINField
            End Get
            Set
                ' This compares references, not text. Assigning the same instance, or Nothing over
                ' Nothing, raises nothing. An equal string held in a different instance is stored
                ' again and raises PropertyChanged. The other string setters follow the same rule.
                If (Object.ReferenceEquals(Me.ASINField, value) <> true) Then
                    Me.ASINField = value
                    ' A handler that assigns ASIN again from inside the event re-enters this
                    ' setter. If it assigns the same instance, the reference check stops it there;
                    ' a different instance raises a nested event.
                    Me.RaisePropertyChanged("ASIN")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Author() As String
            Get
                Return Me.AuthorField
            End Get
            Set
                ' Nothing synchronizes the check with the store below. Two threads setting Author
                ' at once can both pass the check, leave whichever write lands last, and raise two
                ' events.
                If (Object.ReferenceEquals(Me.AuthorField, value) <> true) Then
                    Me.AuthorField = value
                    Me.RaisePropertyChanged("Author")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This is carried as text and nothing here parses or checks it. The same is true of
        ''' NumberOfReviews, PublicationDate and ReleaseDate.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AverageReview() As String
            Get
                ' The getter returns the received text unchanged. A caller that needs a number
                ' must parse it and cope with Nothing, an empty string, or text that does not
                ' parse.
                Return Me.AverageReviewField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AverageReviewField, value) <> true) Then
                    Me.AverageReviewField = value
                    Me.RaisePropertyChanged("AverageReview")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BabyRegistryLink() As String
            Get
                Return Me.BabyRegistryLinkField
            End Get
            Set
                ' Example: when the field holds text, setting Nothing counts as a change, stores
                ' Nothing and raises the event. Setting Nothing a second time finds the same
                ' reference and raises nothing.
                If (Object.ReferenceEquals(Me.BabyRegistryLinkField, value) <> true) Then
                    Me.BabyRegistryLinkField = value
                    Me.RaisePropertyChanged("BabyRegistryLink")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CategoryID() As String
            Get
                Return Me.CategoryIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CategoryIDField, value) <> true) Then
                    Me.CategoryIDField = value
                    Me.RaisePropertyChanged("CategoryID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Code() As String
            Get
                Return Me.CodeField
            End Get
            Set
                ' Code, ASIN, SKU, UPC and the two ISBN members are independent strings. Assigning
                ' one never clears, fills or checks another.
                If (Object.ReferenceEquals(Me.CodeField, value) <> true) Then
                    Me.CodeField = value
                    Me.RaisePropertyChanged("Code")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                ' Whatever markup or line breaks arrive are stored verbatim; nothing here trims,
                ' encodes or limits the length of the text.
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DetailPageUrl() As String
            Get
                Return Me.DetailPageUrlField
            End Get
            Set
                ' Held as a String rather than a Uri, so no format check happens on assignment or
                ' on deserialization, and a malformed address reaches consumers unchanged.
                If (Object.ReferenceEquals(Me.DetailPageUrlField, value) <> true) Then
                    Me.DetailPageUrlField = value
                    Me.RaisePropertyChanged("DetailPageUrl")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Dimension() As String
            Get
                Return Me.DimensionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DimensionField, value) <> true) Then
                    Me.DimensionField = value
                    Me.RaisePropertyChanged("Dimension")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Features() As String
            Get
                Return Me.FeaturesField
            End Get
            Set
                ' Held as one String, not a collection, so splitting it into separate items, if
                ' needed, is left to callers.
                If (Object.ReferenceEquals(Me.FeaturesField, value) <> true) Then
                    Me.FeaturesField = value
                    Me.RaisePropertyChanged("Features")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Format() As String
            Get
                Return Me.FormatField
            End Get
            Set
                ' Format, Type and Language are free text. No list of allowed values is checked,
                ' so any string, including an empty one, is accepted and announced.
                If (Object.ReferenceEquals(Me.FormatField, value) <> true) Then
                    Me.FormatField = value
                    Me.RaisePropertyChanged("Format")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ISBN() As String
            Get
                Return Me.ISBNField
            End Get
            Set
                ' Nothing links ISBN to ISBN13. Setting one leaves the other untouched, so the two
                ' can disagree, or one can be Nothing while the other holds text.
                If (Object.ReferenceEquals(Me.ISBNField, value) <> true) Then
                    Me.ISBNField = value
                    Me.RaisePropertyChanged("ISBN")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ISBN13() As String
            Get
                Return Me.ISBN13Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.ISBN13Field, value) <> true) Then
                    Me.ISBN13Field = value
                    Me.RaisePropertyChanged("ISBN13")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImageURL() As String
            Get
                Return Me.ImageURLField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ImageURLField, value) <> true) Then
                    Me.ImageURLField = value
                    Me.RaisePropertyChanged("ImageURL")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Language() As String
            Get
                Return Me.LanguageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LanguageField, value) <> true) Then
                    Me.LanguageField = value
                    Me.RaisePropertyChanged("Language")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Manufacturer() As String
            Get
                Return Me.ManufacturerField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ManufacturerField, value) <> true) Then
                    Me.ManufacturerField = value
                    Me.RaisePropertyChanged("Manufacturer")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This is the only value-typed member. When the service omits it, it reads 0, which cannot
        ''' be told apart from an explicit zero.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumberOfDiscs() As Integer
            Get
                Return Me.NumberOfDiscsField
            End Get
            Set
                ' Integer equality is by value, so writing the current count again raises no
                ' event.
                If (Me.NumberOfDiscsField.Equals(value) <> true) Then
                    ' Example: with the field at 2, assigning 2 passes the Equals test, so nothing
                    ' is stored or raised. Assigning 3 stores 3 and raises exactly one event named
                    ' NumberOfDiscs.
                    Me.NumberOfDiscsField = value
                    Me.RaisePropertyChanged("NumberOfDiscs")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumberOfReviews() As String
            Get
                Return Me.NumberOfReviewsField
            End Get
            Set
                ' Being text, two review counts compare as strings. Under an ordinal comparison
                ' "10" sorts before "9", so callers ordering products by this value must convert
                ' it first.
                If (Object.ReferenceEquals(Me.NumberOfReviewsField, value) <> true) Then
                    Me.NumberOfReviewsField = value
                    Me.RaisePropertyChanged("NumberOfReviews")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PublicationDate() As String
            Get
                Return Me.PublicationDateField
            End Get
            Set
                ' Kept as text with no conversion to Date, so its layout is whatever the service
                ' sent, and nothing here checks that it is a valid date.
                If (Object.ReferenceEquals(Me.PublicationDateField, value) <> true) Then
                    Me.PublicationDateField = value
                    Me.RaisePropertyChanged("PublicationDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Publisher() As String
            Get
                Return Me.PublisherField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PublisherField, value) <> true) Then
                    Me.PublisherField = value
                    Me.RaisePropertyChanged("Publisher")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReleaseDate() As String
            Get
                Return Me.ReleaseDateField
            End Get
            Set
                ' Independent of PublicationDate. Nothing compares or orders the two, so a release
                ' date earlier than the publication date is stored exactly as given.
                If (Object.ReferenceEquals(Me.ReleaseDateField, value) <> true) Then
                    Me.ReleaseDateField = value
                    Me.RaisePropertyChanged("ReleaseDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReviewPageLink() As String
            Get
                Return Me.ReviewPageLinkField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReviewPageLinkField, value) <> true) Then
                    Me.ReviewPageLinkField = value
                    Me.RaisePropertyChanged("ReviewPageLink")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Product does not override Equals or GetHashCode. Two instances with the same SKU or ASIN
        ''' are still different objects in comparisons, dictionaries and sets.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SKU() As String
            Get
                Return Me.SKUField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SKUField, value) <> true) Then
                    Me.SKUField = value
                    Me.RaisePropertyChanged("SKU")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShippingInfo() As String
            Get
                Return Me.ShippingInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShippingInfoField, value) <> true) Then
                    Me.ShippingInfoField = value
                    Me.RaisePropertyChanged("ShippingInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TechDetailLink() As String
            Get
                Return Me.TechDetailLinkField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TechDetailLinkField, value) <> true) Then
                    Me.TechDetailLinkField = value
                    Me.RaisePropertyChanged("TechDetailLink")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TellaFriendLink() As String
            Get
                Return Me.TellaFriendLinkField
            End Get
            Set
                ' The element name on the wire is TellaFriendLink, spelled exactly as the
                ' property. Changing the capitalization would rename the element, and the
                ' service's value would no longer land here.
                If (Object.ReferenceEquals(Me.TellaFriendLinkField, value) <> true) Then
                    Me.TellaFriendLinkField = value
                    Me.RaisePropertyChanged("TellaFriendLink")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Title() As String
            Get
                Return Me.TitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TitleField, value) <> true) Then
                    Me.TitleField = value
                    Me.RaisePropertyChanged("Title")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Type() As String
            Get
                Return Me.TypeField
            End Get
            Set
                ' The value is a plain string member named Type, not a System.Type; nothing here
                ' maps it to one.
                If (Object.ReferenceEquals(Me.TypeField, value) <> true) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UPC() As String
            Get
                Return Me.UPCField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UPCField, value) <> true) Then
                    Me.UPCField = value
                    Me.RaisePropertyChanged("UPC")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WeddingRegistryLink() As String
            Get
                Return Me.WeddingRegistryLinkField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WeddingRegistryLinkField, value) <> true) Then
                    Me.WeddingRegistryLinkField = value
                    Me.RaisePropertyChanged("WeddingRegistryLink")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WishListLink() As String
            Get
                Return Me.WishListLinkField
            End Get
            Set
                ' The last member notifies like every other. No aggregate notification, such as
                ' one with an empty property name, follows a batch of changes, so a listener sees
                ' one event per property that actually changed.
                If (Object.ReferenceEquals(Me.WishListLinkField, value) <> true) Then
                    Me.WishListLinkField = value
                    ' If a handler throws, the exception leaves this setter after the field has
                    ' already changed. The new value stays stored, and handlers later in the
                    ' invocation list are skipped.
                    Me.RaisePropertyChanged("WishListLink")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on the thread that calls the setter, after the field has been
        ''' updated.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The serializer fills the object through the property setters, so this also runs during
        ''' deserialization. A freshly created instance has no subscribers at that point. The name
        ''' passed here must match the property name exactly, or bound listeners ignore the change.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
