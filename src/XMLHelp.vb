''' <summary>
''' Defines the shape that System.Xml.Serialization.XmlSerializer maps a document onto: a root
''' element in no namespace holding one PDF element and any number of Enum elements. XMLHelpV2 owns
''' the two children, XMLHelpV2PDF carries English and Metric as attributes, and XMLHelpV2Enum
''' carries Name, URL and PDFNamedDestination as attributes. Every property is a plain getter and
''' setter over a private field, so an attribute missing from the XML leaves its property Nothing.
''' </summary>
<Serializable(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> _
Public Class XMLHelpV2

    Private pDFField As XMLHelpV2PDF

    ''' <summary>
    ''' Because the property carries XmlElementAttribute("Enum"), each array item is written as its
    ''' own Enum element directly under the root, with no wrapping array element.
    ''' </summary>
    Private enumField() As XMLHelpV2Enum

    '''<remarks/>
    Public Property PDF() As XMLHelpV2PDF
        Get
            Return Me.pDFField
        End Get
        Set(ByVal value As XMLHelpV2PDF)
            Me.pDFField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Enum")> _
    Public Property [Enum]() As XMLHelpV2Enum()
        Get
            Return Me.enumField
        End Get
        Set(ByVal value As XMLHelpV2Enum())
            Me.enumField = value
        End Set
    End Property
End Class

''' <summary>
''' AnonymousType:=True keeps this class from being emitted as a named schema type, so it appears
''' only as the PDF element inside the root.
''' </summary>
<Serializable(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Class XMLHelpV2PDF

    Private englishField As String

    Private metricField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property English() As String
        Get
            Return Me.englishField
        End Get
        Set(ByVal value As String)
            Me.englishField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Metric() As String
        Get
            Return Me.metricField
        End Get
        Set(ByVal value As String)
            Me.metricField = value
        End Set
    End Property
End Class

<Serializable(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Public Class XMLHelpV2Enum

    Private nameField As String

    Private uRLField As String

    Private pDFNamedDestinationField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property URL() As String
        Get
            Return Me.uRLField
        End Get
        Set(ByVal value As String)
            Me.uRLField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property PDFNamedDestination() As String
        Get
            Return Me.pDFNamedDestinationField
        End Get
        Set(ByVal value As String)
            Me.pDFNamedDestinationField = value
        End Set
    End Property
End Class
