''' <summary>
''' Holds one permission object per program area. Each area uses the clsBerechtigungen class whose
''' flags fit it. Every flag starts as False, so a new instance grants nothing.
''' </summary>
Public Class clsRechtgruppe
    ''' <summary>
    ''' Each field is created along with the group, so every getter returns an object with all flags
    ''' False until code sets them. Nothing here loads or saves the flags. Tauschpartner, Palett and
    ''' Groups use clsBerechtigungen1 and so get separate edit, create and kill flags.
    ''' </summary>
    Private rTauschpartner As New clsBerechtigungen1
    Private rPalett As New clsBerechtigungen1
    ''' <summary>
    ''' Transactions use clsBerechtigungen4, so their edit and kill rights cannot be given apart,
    ''' while create stays separate.
    ''' </summary>
    Private rTransaction As New clsBerechtigungen4
    ''' <summary>
    ''' Analysis and, further down, Stock share clsBerechtigungen3, which is an access flag plus one
    ''' flag for edit and create together.
    ''' </summary>
    Private rAnalysis As New clsBerechtigungen3
    ''' <summary>
    ''' Setup and the other clsBerechtigungen2 areas have only an access flag, with no finer edit or
    ''' create rights.
    ''' </summary>
    Private rSetup As New clsBerechtigungen2
    Private rDBlocking As New clsBerechtigungen2
    Private rGroups As New clsBerechtigungen1
    Private rGroupmembers As New clsBerechtigungen2
    Private rDocuments As New clsBerechtigungen2
    Private rDBTools As New clsBerechtigungen2
    ''' <summary>
    ''' Validate uses clsBerechtigungen5, which has create and kill but no access or edit flag.
    ''' </summary>
    Private rValidate As New clsBerechtigungen5
    Private rMobileApp As New clsBerechtigungen2
    Private rMobileImport As New clsBerechtigungen2
    Private rStock As New clsBerechtigungen3
    Private rBenutzerdaten As New clsBerechtigungen2

    ''' <summary>
    ''' The getter returns the held object itself, so setting a flag through it changes this group
    ''' directly. The setter does not reject Nothing, and later reads then return Nothing. The same
    ''' applies to every property below.
    ''' </summary>
    Public Property rightGroupDocuments As clsBerechtigungen2
        Get
            Return rDocuments
        End Get
        Set(value As clsBerechtigungen2)
            rDocuments = value
        End Set
    End Property

    ''' <summary>
    ''' Because the setter stores the reference it is given, assigning one instance to two
    ''' properties, say to this one and to rightGroupSetup, makes both areas share its flag.
    ''' Granting access through either then grants it to both.
    ''' </summary>
    Public Property rightGroupDBlocking As clsBerechtigungen2
        Get
            Return rDBlocking
        End Get
        Set(value As clsBerechtigungen2)
            rDBlocking = value
        End Set
    End Property

    Public Property rightGroupTauschpartner As clsBerechtigungen1
        Get
            Return rTauschpartner
        End Get
        Set(value As clsBerechtigungen1)
            rTauschpartner = value
        End Set
    End Property

    Public Property rightGroupPalett As clsBerechtigungen1
        Get
            Return rPalett
        End Get
        Set(value As clsBerechtigungen1)
            rPalett = value
        End Set
    End Property

    ''' <summary>
    ''' Callers read rightEditKill and rightCreate here, because clsBerechtigungen4 has no separate
    ''' rightEdit member.
    ''' </summary>
    Public Property rightGroupTransaction As clsBerechtigungen4
        Get
            Return rTransaction
        End Get
        Set(value As clsBerechtigungen4)
            rTransaction = value
        End Set
    End Property

    Public Property rightGroupAnalysis As clsBerechtigungen3
        Get
            Return rAnalysis
        End Get
        Set(value As clsBerechtigungen3)
            rAnalysis = value
        End Set
    End Property

    Public Property rightGroupSetup As clsBerechtigungen2
        Get
            Return rSetup
        End Get
        Set(value As clsBerechtigungen2)
            rSetup = value
        End Set
    End Property

    ''' <summary>
    ''' This German property name is backed by the field rGroups, and the next property maps to
    ''' rGroupmembers, so search by field name when tracing them.
    ''' </summary>
    Public Property rightGroupGruppen As clsBerechtigungen1
        Get
            Return rGroups
        End Get
        Set(value As clsBerechtigungen1)
            rGroups = value
        End Set
    End Property

    Public Property rightGroupGruppenelemente As clsBerechtigungen2
        Get
            Return rGroupmembers
        End Get
        Set(value As clsBerechtigungen2)
            rGroupmembers = value
        End Set
    End Property

    Public Property rightGroupDBTools As clsBerechtigungen2
        Get
            Return rDBTools
        End Get
        Set(value As clsBerechtigungen2)
            rDBTools = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only area of type clsBerechtigungen5, so a caller asking about access to
    ''' validation has no access flag to read here.
    ''' </summary>
    Public Property rightGroupValidate As clsBerechtigungen5
        Get
            Return rValidate
        End Get
        Set(value As clsBerechtigungen5)
            rValidate = value
        End Set
    End Property

    Public Property rightGroupMobileApp As clsBerechtigungen2
        Get
            Return rMobileApp
        End Get
        Set(value As clsBerechtigungen2)
            rMobileApp = value
        End Set
    End Property

    Public Property rightGroupMobileImport As clsBerechtigungen2
        Get
            Return rMobileImport
        End Get
        Set(value As clsBerechtigungen2)
            rMobileImport = value
        End Set
    End Property

    ''' <summary>
    ''' Stock has the same type as Analysis, yet the two hold separate objects unless a setter makes
    ''' them share one.
    ''' </summary>
    Public Property rightGroupStock As clsBerechtigungen3
        Get
            Return rStock
        End Get
        Set(value As clsBerechtigungen3)
            rStock = value
        End Set
    End Property

    Public Property rightGroupBenutzerdaten As clsBerechtigungen2
        Get
            Return rBenutzerdaten
        End Get
        Set(value As clsBerechtigungen2)
            rBenutzerdaten = value
        End Set
    End Property

End Class

''' <summary>
''' Separate edit, create and kill flags, all False by default.
''' </summary>
Public Class clsBerechtigungen1
    ''' <summary>
    ''' The three flags are independent, so any mix, such as kill True with edit False, can be
    ''' stored. Nothing here makes one flag imply another.
    ''' </summary>
    Private bEdit As Boolean = False
    Private bCreate As Boolean = False
    Private bKill As Boolean = False

    Public Property rightEdit As Boolean
        Get
            Return bEdit
        End Get
        Set(value As Boolean)
            bEdit = value
        End Set
    End Property

    Public Property rightCreate As Boolean
        Get
            Return bCreate
        End Get
        Set(value As Boolean)
            bCreate = value
        End Set
    End Property

    Public Property rightKill As Boolean
        Get
            Return bKill
        End Get
        Set(value As Boolean)
            bKill = value
        End Set
    End Property
End Class

''' <summary>
''' A single access flag, False by default.
''' </summary>
Public Class clsBerechtigungen2
    ''' <summary>
    ''' Starts False, so an area of this type stays closed until code sets rightAccess to True.
    ''' </summary>
    Private bAccess As Boolean = False

    Public Property rightAccess As Boolean
        Get
            Return bAccess
        End Get
        Set(value As Boolean)
            bAccess = value
        End Set
    End Property

End Class

''' <summary>
''' Access plus one combined flag that covers both edit and create.
''' </summary>
Public Class clsBerechtigungen3
    Private bAccess As Boolean = False
    ''' <summary>
    ''' Independent of bAccess, because the class does not force access to True when edit-create is
    ''' True. A holder can therefore be True here and False on access.
    ''' </summary>
    Private bEditCreate As Boolean = False

    Public Property rightAccess As Boolean
        Get
            Return bAccess
        End Get
        Set(value As Boolean)
            bAccess = value
        End Set
    End Property

    Public Property rightEditCreate As Boolean
        Get
            Return bEditCreate
        End Get
        Set(value As Boolean)
            bEditCreate = value
        End Set
    End Property
End Class

''' <summary>
''' Create is separate, and edit and kill share one flag. So granting edit also grants kill.
''' </summary>
Public Class clsBerechtigungen4
    ''' <summary>
    ''' Both start False, and unlike clsBerechtigungen2 and clsBerechtigungen3 this class has no
    ''' access flag.
    ''' </summary>
    Private bCreate As Boolean = False
    Private bEditKill As Boolean = False

    Public Property rightEditKill As Boolean
        Get
            Return bEditKill
        End Get
        Set(value As Boolean)
            bEditKill = value
        End Set
    End Property

    Public Property rightCreate As Boolean
        Get
            Return bCreate
        End Get
        Set(value As Boolean)
            bCreate = value
        End Set
    End Property
End Class

''' <summary>
''' Create and kill only, with no edit or access flag.
''' </summary>
Public Class clsBerechtigungen5
    ''' <summary>
    ''' Although the names rightCreate and rightKill match clsBerechtigungen1, the classes share no
    ''' base type, so one cannot stand in for the other.
    ''' </summary>
    Private bCreate As Boolean = False
    Private bKill As Boolean = False

    Public Property rightCreate As Boolean
        Get
            Return bCreate
        End Get
        Set(value As Boolean)
            bCreate = value
        End Set
    End Property

    Public Property rightKill As Boolean
        Get
            Return bKill
        End Get
        Set(value As Boolean)
            bKill = value
        End Set
    End Property
End Class
