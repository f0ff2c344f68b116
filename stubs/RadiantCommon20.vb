' Small working replacement for the vendor's common library RadiantCommon20: only the types
' and members that the tests use. The vendor's library is not part of this project.

Namespace RadiantCommon20

    Public Class DefectEnumBase

        ''' <summary>
        ''' The types of defect a test reports.
        ''' </summary>
        Public Enum DefectEnum
            DarkPixel
            BrightPixel
            DarkPixelPair
            BrightPixelPair
            PixelCluster
        End Enum

    End Class

    Public Class SecurityBase

        Public Enum SecurityType
            SECURITY_STERLING
        End Enum

    End Class

    ''' <summary>
    ''' The security settings that a test expects of the licence key.
    ''' </summary>
    Public Class STYSettings

        Private mApplicationTitle As String
        Private mDisplayName As String
        Private mVersion As Integer
        Private mProductCode As Integer
        Private mParmA As Integer
        Private mParmB As Double
        Private mParmC As Double
        Private mParmD As Double
        Private mParmE As Double
        Private mSTYType As SecurityBase.SecurityType

        Public Property ApplicationTitle() As String
            Get
                Return mApplicationTitle
            End Get
            Set(ByVal value As String)
                mApplicationTitle = value
            End Set
        End Property

        Public Property DisplayName() As String
            Get
                Return mDisplayName
            End Get
            Set(ByVal value As String)
                mDisplayName = value
            End Set
        End Property

        Public Property Version() As Integer
            Get
                Return mVersion
            End Get
            Set(ByVal value As Integer)
                mVersion = value
            End Set
        End Property

        Public Property ProductCode() As Integer
            Get
                Return mProductCode
            End Get
            Set(ByVal value As Integer)
                mProductCode = value
            End Set
        End Property

        Public Property ParmA() As Integer
            Get
                Return mParmA
            End Get
            Set(ByVal value As Integer)
                mParmA = value
            End Set
        End Property

        Public Property ParmB() As Double
            Get
                Return mParmB
            End Get
            Set(ByVal value As Double)
                mParmB = value
            End Set
        End Property

        Public Property ParmC() As Double
            Get
                Return mParmC
            End Get
            Set(ByVal value As Double)
                mParmC = value
            End Set
        End Property

        Public Property ParmD() As Double
            Get
                Return mParmD
            End Get
            Set(ByVal value As Double)
                mParmD = value
            End Set
        End Property

        Public Property ParmE() As Double
            Get
                Return mParmE
            End Get
            Set(ByVal value As Double)
                mParmE = value
            End Set
        End Property

        Public Property STYType() As SecurityBase.SecurityType
            Get
                Return mSTYType
            End Get
            Set(ByVal value As SecurityBase.SecurityType)
                mSTYType = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A defect found by a test, with the user classification it is reported under.
    ''' </summary>
    Public Class DefectBase

        Private mDefectEnum As DefectEnumBase.DefectEnum
        Private mUserClassificationID As Integer
        Private mUserDefectName As String

        Public Property DefectEnum() As DefectEnumBase.DefectEnum
            Get
                Return mDefectEnum
            End Get
            Set(ByVal value As DefectEnumBase.DefectEnum)
                mDefectEnum = value
            End Set
        End Property

        Public Property UserClassificationID() As Integer
            Get
                Return mUserClassificationID
            End Get
            Set(ByVal value As Integer)
                mUserClassificationID = value
            End Set
        End Property

        Public Property UserDefectName() As String
            Get
                Return mUserDefectName
            End Get
            Set(ByVal value As String)
                mUserDefectName = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A defect within a region of interest.
    ''' </summary>
    Public Class ROIDefect
        Inherits DefectBase
    End Class

    ''' <summary>
    ''' A dot defect: a defect with a centre.
    ''' </summary>
    Public Class ROIDotDefect
        Inherits ROIDefect

        Private mCenter As PointF

        Public Property Center() As PointF
            Get
                Return mCenter
            End Get
            Set(ByVal value As PointF)
                mCenter = value
            End Set
        End Property

        ''' <summary>
        ''' True when the two centres lie within tolerance of each other.
        ''' </summary>
        Public Function IsEqual(ByVal other As ROIDotDefect, ByVal m As MeasurementBase, ByVal tolerance As Single) As Boolean
            Dim dx As Single = mCenter.X - other.Center.X
            Dim dy As Single = mCenter.Y - other.Center.Y
            Return dx * dx + dy * dy <= tolerance * tolerance
        End Function

    End Class

    ''' <summary>
    ''' The measurement that defects are found in.
    ''' </summary>
    Public Class MeasurementBase
    End Class

    ''' <summary>
    ''' The tristimulus image a test works on.
    ''' </summary>
    Public Enum TristimType
        X
        Y
        Z
        All
    End Enum

End Namespace
