''' <summary>
''' Holds process-wide application settings in shared fields behind shared properties: the OS type,
''' paired J/E URLs, addresses and disclaimers, four version strings and two user-type codes. Every
''' field starts as an empty string, so a read before any assignment returns "". Nothing here loads
''' values: callers set them, and all code in the same process reads the same copy. The four
''' read-only *i properties join a stored version with the current UserType when read, so the order
''' in which versions and UserType are set does not matter. The class is marked Serializable, but
''' shared fields are not part of an instance's serialized state, so serializing an instance carries
''' none of these values.
''' </summary>
<Serializable()>
Public Class AppConfig

    ''' <summary>
    ''' Starting at "" rather than Nothing keeps the *i concatenations and string comparisons from
    ''' seeing null unless a caller assigns Nothing.
    ''' </summary>
    Private Shared _OS_Type As String = ""
    Private Shared _URL_J As String = ""
    Private Shared _URL_E As String = ""
    Private Shared _Address_J As String = ""
    Private Shared _Address_E As String = ""
    Private Shared _Version_TG As String = ""
    Private Shared _Version_V_ As String = ""
    Private Shared _Version_RIB As String = ""
    Private Shared _Version_FS As String = ""
    Private Shared _Disclaimer_J As String = ""
    Private Shared _Disclaimer_E As String = ""
    Private Shared _UserType As String = ""
    ''' <summary>
    ''' OutUserType is kept apart from UserType and plays no part in the version suffix.
    ''' </summary>
    Private Shared _OutUserType As String = ""

    Public Shared Property OS_Type As String
        Get
            Return _OS_Type
        End Get
        Set(value As String)
            ' The setters store whatever they are given, without trimming or checking, and Nothing
            ' is accepted.
            _OS_Type = value
        End Set
    End Property

    Public Shared Property URL_J As String
        Get
            Return _URL_J
        End Get
        Set(value As String)
            _URL_J = value
        End Set
    End Property

    Public Shared Property URL_E As String
        Get
            Return _URL_E
        End Get
        Set(value As String)
            _URL_E = value
        End Set
    End Property

    Public Shared Property Address_J As String
        Get
            Return _Address_J
        End Get
        Set(value As String)
            _Address_J = value
        End Set
    End Property
    Public Shared Property Address_E As String
        Get
            Return _Address_E
        End Get
        Set(value As String)
            _Address_E = value
        End Set
    End Property

    Public Shared Property Version_TG As String
        Get
            Return _Version_TG
        End Get
        Set(value As String)
            _Version_TG = value
        End Set
    End Property

    Public Shared ReadOnly Property Version_TGi As String
        Get
            ' IIf evaluates both branches and returns Object. The "i" is added only when UserType
            ' is exactly "1": Version_TG "3.1" with UserType "1" gives "3.1i", and with any other
            ' UserType gives "3.1".
            Dim flg As String = IIf(UserType = "1", "i", "")
            ' If _Version_TG was set to Nothing, & treats it as empty, so the result is just "i"
            ' or "".
            Return _Version_TG & flg
        End Get
    End Property


    Public Shared Property Version_V_ As String
        Get
            Return _Version_V_
        End Get
        Set(value As String)
            _Version_V_ = value
        End Set
    End Property

    Public Shared ReadOnly Property Version_Vi As String
        Get
            ' Same suffix rule as Version_TGi, worked out again on every read.
            Dim flg As String = IIf(UserType = "1", "i", "")
            Return _Version_V_ & flg
        End Get
    End Property


    Public Shared Property Version_RIB As String
        Get
            Return _Version_RIB
        End Get
        Set(value As String)
            _Version_RIB = value
        End Set
    End Property

    Public Shared ReadOnly Property Version_RIBi As String
        Get
            ' Same suffix rule as Version_TGi.
            Dim flg As String = IIf(UserType = "1", "i", "")
            Return _Version_RIB & flg
        End Get
    End Property

    Public Shared Property Version_FS As String
        Get
            Return _Version_FS
        End Get
        Set(value As String)
            _Version_FS = value
        End Set
    End Property

    Public Shared ReadOnly Property Version_FSi As String
        Get
            ' Same suffix rule as Version_TGi.
            Dim flg As String = IIf(UserType = "1", "i", "")
            Return _Version_FS & flg
        End Get
    End Property


    Public Shared Property Disclaimer_J As String
        Get
            Return _Disclaimer_J
        End Get
        Set(value As String)
            _Disclaimer_J = value
        End Set
    End Property

    Public Shared Property Disclaimer_E As String
        Get
            Return _Disclaimer_E
        End Get
        Set(value As String)
            _Disclaimer_E = value
        End Set
    End Property

    ''' <summary>
    ''' The four *i version properties read this on every access, so a change here shows up in them
    ''' at once.
    ''' </summary>
    Public Shared Property UserType As String
        Get
            Return _UserType
        End Get
        Set(value As String)
            ' Only the exact text "1" adds the suffix, so values such as " 1" or "01" leave the
            ' versions unmarked.
            _UserType = value
        End Set
    End Property
    Public Shared Property OutUserType As String
        Get
            Return _OutUserType
        End Get
        Set(value As String)
            ' Changing OutUserType leaves all four *i version values unchanged.
            _OutUserType = value
        End Set
    End Property


End Class
