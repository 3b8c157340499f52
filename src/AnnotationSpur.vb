Imports System.ComponentModel
Imports GearTrax.OrderedPropertyGrid

''' <summary>
''' Chooses which spur/helical gear data are written as the annotation of a CAD drawing. Every
''' item starts True.
''' </summary>
<Serializable>
<TypeConverter(GetType(PropertySorter))>
Public Class AnnotationSpur
    ''' <summary>
    ''' Each of the nineteen flags gets its own declaration and starts True. The field names drop
    ''' the underscores used by the properties; for example, m_blnNumberofTeeth backs
    ''' Number_of_Teeth. With the runtime's Serializable formatters, these field names, not the
    ''' property names, are stored, so renaming a field alters the saved form.
    ''' </summary>
    Private m_blnNumberofTeeth As Boolean = True
    Private m_blnDiametralPitch As Boolean = True
    Private m_blnModule As Boolean = True
    Private m_blnPressureAngle As Boolean = True
    Private m_blnHelixAngle As Boolean = True
    Private m_blnHelixDirection As Boolean = True
    Private m_blnPitchDiameter As Boolean = True
    Private m_blnBaseDiameter As Boolean = True
    Private m_blnMajorDiameter As Boolean = True
    Private m_blnMinorDiameter As Boolean = True
    Private m_blnFormDiameter As Boolean = True
    Private m_blnToothThickness As Boolean = True
    Private m_blnBacklash As Boolean = True
    Private m_blnMeasurementOverPins As Boolean = True
    Private m_blnPinDiameter As Boolean = True
    Private m_blnSpanMeasurement As Boolean = True
    Private m_blnQualityClass As Boolean = True
    Private m_blnMatingGearTeeth As Boolean = True
    Private m_blnCenterDistance As Boolean = True

    ''' <summary>
    ''' All nineteen properties sit in this one category with identical Description text.
    ''' PropertyOrder runs 0, 10, 12, 20, 22, 24, 30, 32, 34, 36, 38, 40, 42, 50, 52, 54, 60, 70 and
    ''' 72. The numbers are not evenly spaced, but they follow the declaration order, so a new item
    ''' can take an unused value between two neighbours.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(0)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Number_of_Teeth As Boolean
        Get
            Return m_blnNumberofTeeth
        End Get
        Set(value As Boolean)
            m_blnNumberofTeeth = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(10)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Diametral_Pitch As Boolean
        Get
            Return m_blnDiametralPitch
        End Get
        Set(value As Boolean)
            m_blnDiametralPitch = value
        End Set
    End Property

    ''' <summary>
    ''' Module is a reserved word in Visual Basic, so the brackets are what let it serve as a
    ''' property name. The name seen through reflection and in the grid is plain "Module".
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(12)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property [Module] As Boolean
        Get
            Return m_blnModule
        End Get
        Set(value As Boolean)
            m_blnModule = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(20)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pressure_Angle As Boolean
        Get
            Return m_blnPressureAngle
        End Get
        Set(value As Boolean)
            m_blnPressureAngle = value
        End Set
    End Property

    ''' <summary>
    ''' The two helix items take orders 22 and 24, which places them right after Pressure_Angle at
    ''' 20 and before Pitch_Diameter at 30.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(22)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Helix_Angle As Boolean
        Get
            Return m_blnHelixAngle
        End Get
        Set(value As Boolean)
            m_blnHelixAngle = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(24)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Helix_Direction As Boolean
        Get
            Return m_blnHelixDirection
        End Get
        Set(value As Boolean)
            m_blnHelixDirection = value
        End Set
    End Property

    ''' <summary>
    ''' The diameters take the even orders 30 through 38, in the sequence pitch, base, major, minor,
    ''' form.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(30)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pitch_Diameter As Boolean
        Get
            Return m_blnPitchDiameter
        End Get
        Set(value As Boolean)
            m_blnPitchDiameter = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(32)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Base_Diameter As Boolean
        Get
            Return m_blnBaseDiameter
        End Get
        Set(value As Boolean)
            m_blnBaseDiameter = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(34)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Major_Diameter As Boolean
        Get
            Return m_blnMajorDiameter
        End Get
        Set(value As Boolean)
            m_blnMajorDiameter = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(36)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Minor_Diameter As Boolean
        Get
            Return m_blnMinorDiameter
        End Get
        Set(value As Boolean)
            m_blnMinorDiameter = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(38)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Form_Diameter As Boolean
        Get
            Return m_blnFormDiameter
        End Get
        Set(value As Boolean)
            m_blnFormDiameter = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(40)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Tooth_Thickness As Boolean
        Get
            Return m_blnToothThickness
        End Get
        Set(value As Boolean)
            m_blnToothThickness = value
        End Set
    End Property

    ''' <summary>
    ''' Backlash at 42 follows Tooth_Thickness at 40, and both come before the pin measurement group
    ''' that starts at 50.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(42)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Backlash As Boolean
        Get
            Return m_blnBacklash
        End Get
        Set(value As Boolean)
            m_blnBacklash = value
        End Set
    End Property

    ''' <summary>
    ''' Measurement_Over_Pins, Pin_Diameter and Span_Measurement take orders 50, 52 and 54. Each is
    ''' its own flag, so any one can be turned off without affecting the others.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(50)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Measurement_Over_Pins As Boolean
        Get
            Return m_blnMeasurementOverPins
        End Get
        Set(value As Boolean)
            m_blnMeasurementOverPins = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(52)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Pin_Diameter As Boolean
        Get
            Return m_blnPinDiameter
        End Get
        Set(value As Boolean)
            m_blnPinDiameter = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(54)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Span_Measurement As Boolean
        Get
            Return m_blnSpanMeasurement
        End Get
        Set(value As Boolean)
            m_blnSpanMeasurement = value
        End Set
    End Property

    ''' <summary>
    ''' Quality_Class sits alone at 60, between the measurement group and the last two items.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(60)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Quality_Class As Boolean
        Get
            Return m_blnQualityClass
        End Get
        Set(value As Boolean)
            m_blnQualityClass = value
        End Set
    End Property

    ''' <summary>
    ''' Mating_Gear_Teeth at 70 and Center_Distance at 72 are the last two items in PropertyOrder.
    ''' </summary>
    <Category("a Spur Gear")>
    <PropertyOrder(70)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Mating_Gear_Teeth As Boolean
        Get
            Return m_blnMatingGearTeeth
        End Get
        Set(value As Boolean)
            m_blnMatingGearTeeth = value
        End Set
    End Property

    <Category("a Spur Gear")>
    <PropertyOrder(72)>
    <Description("Sets which items will be used during annotating a CAD document.")>
    Public Property Center_Distance As Boolean
        Get
            Return m_blnCenterDistance
        End Get
        Set(value As Boolean)
            m_blnCenterDistance = value
        End Set
    End Property
End Class
