''' <summary>
''' Stores a section's name, type, mWeigth, area and Ixx, set once through the public constructor.
''' The parameterless constructor is private, and no members here read the fields back.
''' </summary>
Public Class LORVARACalcSection

    Private mName As String
    Private mSectionType As SectionTypes
    Private mWeigth As Double
    Private mArea As Double
    Private mIxx As Double

    Private Sub New()

    End Sub

    Public Sub New(ByVal name As String, ByVal sectionType As SectionTypes, ByVal weigth As Double, ByVal area As Double, ByVal ixx As Double)
        mName = name
        mSectionType = sectionType
        mWeigth = weigth
        mArea = area
        mIxx = ixx
    End Sub

End Class
