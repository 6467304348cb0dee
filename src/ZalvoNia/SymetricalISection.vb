''' <summary>
''' Holds the dimensions of a symmetrical I-section. SectionManager passes them in metres and only
''' lets through sections where none is zero.
''' </summary>
Public Class SymetricalISection

    ''' <summary>
    ''' Every field is set only by the public constructor and read through read-only properties, so
    ''' a section never changes after it is created. The derived ratios below divide these values by
    ''' each other, so they are unitless only when all five dimensions share one unit.
    ''' </summary>
    Private mDepth As Double
    Private mWidth As Double
    Private mWebThickness As Double
    Private mFlangeThickness As Double
    Private mRootRadius As Double
    ''' <summary>
    ''' Holds the name exactly as SectionManager builds it: the upper-cased type prefix, a space and
    ''' the file's name, with K inserted for advanced sections. IndexByName compares against this
    ''' whole string.
    ''' </summary>
    Private mName As String
    ''' <summary>
    ''' Set by SectionManager from the catalogue file's extension, not from the name. An advanced
    ''' section named "UKB X" therefore still has type UB.
    ''' </summary>
    Private mSectionType As SectionTypes
    ''' <summary>
    ''' True only when the catalogue line had advanced=yes. Any other value or a missing key leaves
    ''' it False.
    ''' </summary>
    Private mAdvanced As Boolean

    ''' <summary>
    ''' Private, so every instance carries all its dimensions.
    ''' </summary>
    Private Sub New()

    End Sub
    ''' <summary>
    ''' The constructor stores each argument as given and checks nothing. The non-zero rule is
    ''' enforced only by SectionManager's parser, so a direct caller can build a section with zero
    ''' or negative dimensions.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal sectionType As SectionTypes, ByVal depth As Double, ByVal width As Double, ByVal webThickness As Double, ByVal flangeThickness As Double, ByVal rootRadius As Double, ByVal advanced As Boolean)
        mName = name
        mSectionType = sectionType
        mDepth = depth
        mWidth = width
        mWebThickness = webThickness
        mFlangeThickness = flangeThickness
        mRootRadius = rootRadius

        mAdvanced = advanced
    End Sub

    ''' <summary>
    ''' Returns the stored name with its prefix, such as "UB X" or "UKB X". Callers searching by
    ''' name must pass that same form.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property

    Public ReadOnly Property SectionType() As SectionTypes
        Get
            Return mSectionType
        End Get
    End Property

    Public ReadOnly Property Depth() As Double
        Get
            Return mDepth
        End Get
    End Property

    Public ReadOnly Property Width() As Double
        Get
            Return mWidth
        End Get
    End Property

    Public ReadOnly Property WebThickness() As Double
        Get
            Return mWebThickness
        End Get
    End Property

    Public ReadOnly Property FlangeThickness() As Double
        Get
            Return mFlangeThickness
        End Get
    End Property

    Public ReadOnly Property RootRadius() As Double
        Get
            Return mRootRadius
        End Get
    End Property

    Public ReadOnly Property AdvancedSection() As Boolean
        Get
            Return mAdvanced
        End Get
    End Property

    'Calculation Properties
    Public ReadOnly Property Mass() As Double
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Nothing keeps the result positive. With h 0.05, tf 0.02 and r 0.01 the clear depth is 0.05 -
    ''' 0.04 - 0.02 = -0.01, which would then make WebForLocalBuckling negative.
    ''' </summary>
    Public ReadOnly Property DepthBetweenFillets() As Double
        Get
            ' Clear web depth d = h - 2tf - 2r; h 0.4, tf 0.02 and r 0.01 give 0.34.
            Return mDepth - 2 * mFlangeThickness - 2 * mRootRadius
        End Get
    End Property

    Public ReadOnly Property FlangeRatioForLocalBuckling() As Double
        Get
            ' Outstand ratio b/2/tf, unitless; b 0.18 and tf 0.012 give 7.5. A zero tf gives
            ' Infinity rather than an error, since these are Doubles.
            Return mWidth / 2 / mFlangeThickness
        End Get
    End Property

    ''' <summary>
    ''' If the web thickness is zero, a positive clear depth gives Infinity. A clear depth of
    ''' exactly zero with a zero web thickness gives NaN instead, because 0/0 on Doubles is
    ''' undefined.
    ''' </summary>
    Public ReadOnly Property WebForLocalBuckling() As Double
        Get
            ' d/tw; 0.34/0.008 gives 42.5. It uses the derived depth, so it also falls as the root
            ' radius grows.
            Return DepthBetweenFillets / mWebThickness
        End Get
    End Property

    Public ReadOnly Property SurfaceAreaPerMeter() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property SurfaceAreaPerTonne() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property SecondMomentOfArea_X_X() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property SecondMomentOfArea_Y_Y() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property RadiusOfGyration_X_X() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property RadiusOfGyration_Y_Y() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property ElasticModulus_X_X() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property ElasticModulus_Y_Y() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property PlasticModulus_X_X() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property PlasticModulus_Y_Y() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property BucklingParameter() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property TorsionalIndex() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property WarpingConstant() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property TorsionalConstant() As Double
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property AreaOfSection() As Double
        Get
            Return 0
        End Get
    End Property

End Class
