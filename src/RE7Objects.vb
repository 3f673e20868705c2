' Defines the object graph that XmlSerializer maps to and from an RE7Estimate XML document in the
' empty namespace. The root holds repeated CostAdj, Group and EstimateResult elements, an
' Additions wrapper of Addition items, and many estimate-level attributes. Each Group nests System
' elements, and each System nests Component elements, giving the path RE7Estimate > Group > System
' > Component. Every scalar is a String, so no numeric or date parsing happens here and callers
' must convert text such as "12.5" themselves. Property names double as XML names, so renaming one
' changes the document format that is read and written.
Option Strict On

<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True),
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)>
Partial Public Class RE7Estimate
    ''' <summary>
    ''' Attachments, Notes and Remarks are written as child elements, not attributes, in the order
    ''' declared here; a Nothing value leaves the element out of the output.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property Attachments As String
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property Notes As String
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property Remarks As String
    ''' <summary>
    ''' XmlElementAttribute on an array, with no XmlArray, makes each CostAdj a direct child of the
    ''' root with no wrapper element. When a document has none, the property may be Nothing rather
    ''' than an empty array, so callers should check before iterating.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("CostAdj", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property CostAdj() As RE7EstimateCostAdj()
    ''' <summary>
    ''' Groups repeat directly under the root in the same flat way as CostAdj, and each one carries
    ''' its own System and Component tree.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Group", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property Group() As RE7EstimateGroup()
    ''' <summary>
    ''' Unlike CostAdj and Group, Additions uses XmlArray, so its items sit inside one Additions
    ''' wrapper element as Addition children. IsNullable:=False means a Nothing entry in the array
    ''' is skipped on write instead of being emitted as a nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),
     System.Xml.Serialization.XmlArrayItemAttribute("Addition", GetType(RE7EstimateAdditionsAddition), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=False)>
    Public Property Additions() As RE7EstimateAdditionsAddition()
    ''' <summary>
    ''' EstimateResult entries are flat repeated children of the root and come after the Additions
    ''' wrapper in element order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("EstimateResult", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property EstimateResult() As RE7EstimateEstimateResult()
    ''' <summary>
    ''' From here on every property is an attribute of the RE7Estimate element, named exactly as the
    ''' property. XML names are case-sensitive, so spellings such as customer_id, Style1ID and
    ''' Style2Id must stay as they are to keep matching existing documents.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ApartmentUnits As String
    ''' <summary>
    ''' Date-like values stay as text; the serializer neither parses nor validates them, so their
    ''' format is whatever the document holds.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CalcCostDataDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CalculateDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CategoryID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Comment As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ConditionValue As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ConstTypeID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CostAsOf As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property CreateDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property customer_id As String
    ''' <summary>
    ''' The Deprec values are kept as strings: "25" reaches callers unparsed, and an attribute
    ''' written as an empty value arrives as an empty string rather than as zero.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprecExternalPct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprecFunctionalPct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprecPctFlag As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprecPhyFunPct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprecPhysicalPct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprecTypeID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property EffectiveAge As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property EstimateCode As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property EstimateID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ModifyDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PropertyAddress As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PropertyCity As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PropertyOwner As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PropertyState As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property PropertyZipcode As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property QualityValue As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ResidenceTypeID As String
    ''' <summary>
    ''' Style1 and Style2 each have matching ID, Length, Percent and Width attributes, so a change
    ''' to one set usually needs the same change to the other.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style1ID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style1Length As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style1Percent As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style1Width As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style2Id As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style2Length As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style2Percent As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Style2Width As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SurveyDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SurveyedBy As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TotalFloorArea As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TypicalLife As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property UserDefined4 As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property UserID As String
End Class

<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class RE7EstimateCostAdj
    ''' <summary>
    ''' Brackets let the Visual Basic keyword Override be used as a property name; the XML attribute
    ''' is still written and read as Override. CostAdj has no child elements, only attributes.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property [Override] As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ArchitectsFeePct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property BaseDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property BasementDepth As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DepreciationPctAdjValue As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property EffectiveAgeAdjValue As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property EnergyAdjID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property FloorInsulAdjID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property FoundationAdjID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property HillsideAdjID As String
    ''' <summary>
    ''' Multiplier values are plain text here; any arithmetic with them has to convert them first,
    ''' and a missing attribute leaves the property Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property LocalMultiplier As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property LocalMultiplierAdjPct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property MfgMultiplierFlag As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RegionalMultiplier As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ReportDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ResTypeName As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property RoundingValue As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SeismicAdjID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SingleLineBackDate As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property StoryHeight As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property WallEnergyAdjID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property WindAdjID As String
End Class

<Global.System.SerializableAttribute(),
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class RE7EstimateGroup
    ''' <summary>
    ''' Global. is needed in this class because the property named System would otherwise shadow the
    ''' System namespace when these attribute names are resolved. Each System element repeats
    ''' directly inside its Group with no wrapper.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlElementAttribute("System", Form:=Global.System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property System() As RE7EstimateGroupSystem()
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Age As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DepreciationPercent As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Description As String
    ''' <summary>
    ''' Group holds its own EstimateID attribute; nothing here keeps it equal to the root's
    ''' EstimateID, so a document may carry different values in the two places.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property EstimateID As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property GroupID As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property GroupTypeID As String
    ''' <summary>
    ''' The lowercase name becomes the lowercase attribute key; renaming the property to Key would
    ''' stop existing documents from filling it.
    ''' </summary>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property key As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Life As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property QualityNumber As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Size As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TagalongLength As String
    <Global.System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property TagalongWidth As String
End Class

<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class RE7EstimateGroupSystem
    ''' <summary>
    ''' Components repeat directly inside their System element, making this the deepest level of the
    ''' Group tree.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Component", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property Component() As RE7EstimateGroupSystemComponent()
    ''' <summary>
    ''' SystemID is the only scalar value a System carries; everything else sits on its Component
    ''' children.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property SystemID As String
End Class

<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class RE7EstimateGroupSystemComponent
    ''' <summary>
    ''' A Component has its own QualityNumber, Age, Life and DeprPct, separate from the same-named
    ''' Group attributes; the serializer neither inherits nor combines them between levels.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ComponentID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property ItemID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Percent As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property QualityNumber As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property DeprPct As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Age As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Life As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Units As String
End Class

<System.SerializableAttribute(),
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Partial Public Class RE7EstimateAdditionsAddition
    ''' <summary>
    ''' Each Addition is one item inside the Additions wrapper and has only attributes, including
    ''' its own BaseDate separate from the one on CostAdj.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property AdditionID As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Type As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Description As String
    ''' <summary>
    ''' Cost and Units are stored as text; any total built from them needs both values converted by
    ''' the caller.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Cost As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Units As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Age As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property Life As String
    ''' <summary>
    ''' Both flags are strings, so whatever true or false meaning they have depends on how callers
    ''' read the text.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property LocalMultFlag As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property IndexMultiplierFlag As String
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property BaseDate As String
End Class
