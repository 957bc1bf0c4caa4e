''' <summary>
''' Typed data set the print forms fill for the report: one table per report section, one row
''' property per field the report shows. Texts are stored as formatted strings.
''' </summary>
<Serializable()> _
Public Class VBeltPrint
    Inherits DataSet
    ''' <summary>
    ''' Holds the Config table made in the constructor. The same instance is added to Tables and
    ''' returned by Config, so rows added through either path are the same rows.
    ''' </summary>
    Private _Config As ConfigDataTable
    ''' <summary>
    ''' Each field from here to _PrintFoot follows the same pattern as _Config. It is set once in
    ''' the constructor and never reassigned, so the typed property and the Tables entry with the
    ''' same name always refer to one object.
    ''' </summary>
    Private _PrintPrepare As PrintPrepareDataTable
    Private _PrintImage As PrintImageDataTable
    Private _PrintUnit As PrintUnitDataTable
    Private _PrintResult As PrintResultDataTable
    Private _PrintLayout As PrintLayoutDataTable
    Private _PrintDrive As PrintDriveDataTable
    Private _PrintResultList As PrintResultListDataTable
    Private _PrintTension As PrintTensionDataTable
    Private _PrintSF As PrintSFDataTable
    Private _PrintServiceFactor As PrintServiceFactorDataTable
    Private _PrintUseEnvironments As PrintUseEnvironmentsDataTable
    Private _PrintIdlers As PrintIdlersDataTable
    Private _PrintSelect As PrintSelectDataTable
    Private _PrintSpring As PrintSpringDataTable
    Private _PrintMoveInfo As PrintMoveInfoDataTable
    Private _PrintMessage As PrintMessageDataTable
    Private _PrintMessageCnt As PrintMessageCntDataTable
    ''' <summary>
    ''' Last of the nineteen table fields. Adding a table means adding a field here, creating and
    ''' adding it in the constructor, and exposing it through a read-only property.
    ''' </summary>
    Private _PrintFoot As PrintFootDataTable

    ''' <summary>
    ''' Builds every table up front, so a new VBeltPrint always has all nineteen tables, each empty,
    ''' before any print form fills rows into them.
    ''' </summary>
    Public Sub New()
        ' Passes the string that becomes DataSetName. DataSet uses that name, for example as the
        ' root element name when the set is written as XML.
        MyBase.New("VBeltPrint")
        _Config = New ConfigDataTable()
        ' Tables.Add gives each table its index in Tables in call order: Config is at 0,
        ' PrintPrepare at 1, and so on up to PrintFoot at 18. Code that reads Tables by index
        ' depends on this order. Table names must be unique within the set, so a repeated name
        ' makes Tables.Add throw.
        Tables.Add(_Config)
        _PrintPrepare = New PrintPrepareDataTable()
        Tables.Add(_PrintPrepare)
        _PrintImage = New PrintImageDataTable()
        Tables.Add(_PrintImage)
        _PrintUnit = New PrintUnitDataTable()
        Tables.Add(_PrintUnit)
        _PrintResult = New PrintResultDataTable()
        Tables.Add(_PrintResult)
        _PrintLayout = New PrintLayoutDataTable()
        Tables.Add(_PrintLayout)
        _PrintDrive = New PrintDriveDataTable()
        Tables.Add(_PrintDrive)
        _PrintResultList = New PrintResultListDataTable()
        Tables.Add(_PrintResultList)
        _PrintTension = New PrintTensionDataTable()
        Tables.Add(_PrintTension)
        _PrintSF = New PrintSFDataTable()
        Tables.Add(_PrintSF)
        _PrintServiceFactor = New PrintServiceFactorDataTable()
        Tables.Add(_PrintServiceFactor)
        _PrintUseEnvironments = New PrintUseEnvironmentsDataTable()
        Tables.Add(_PrintUseEnvironments)
        _PrintIdlers = New PrintIdlersDataTable()
        Tables.Add(_PrintIdlers)
        _PrintSelect = New PrintSelectDataTable()
        Tables.Add(_PrintSelect)
        _PrintSpring = New PrintSpringDataTable()
        Tables.Add(_PrintSpring)
        _PrintMoveInfo = New PrintMoveInfoDataTable()
        Tables.Add(_PrintMoveInfo)
        _PrintMessage = New PrintMessageDataTable()
        Tables.Add(_PrintMessage)
        _PrintMessageCnt = New PrintMessageCntDataTable()
        Tables.Add(_PrintMessageCnt)
        _PrintFoot = New PrintFootDataTable()
        ' A DataTable can belong to only one DataSet, so these table instances cannot also be
        ' added to another set. Each VBeltPrint therefore owns its own tables.
        Tables.Add(_PrintFoot)
    End Sub

    ''' <summary>
    ''' Read-only, with no setter, so callers cannot swap the table. They fill it with
    ''' Config.NewRow(), cast the result to ConfigRow, set the properties, then call
    ''' Config.Rows.Add.
    ''' </summary>
    Public ReadOnly Property Config() As ConfigDataTable
        Get
            Return _Config
        End Get
    End Property

    ''' <summary>
    ''' Returns the header table whose columns are Customer, Title and DocNumber. Like every
    ''' property below, it hands back the single instance created in the constructor.
    ''' </summary>
    Public ReadOnly Property PrintPrepare() As PrintPrepareDataTable
        Get
            Return _PrintPrepare
        End Get
    End Property

    Public ReadOnly Property PrintImage() As PrintImageDataTable
        Get
            Return _PrintImage
        End Get
    End Property

    Public ReadOnly Property PrintUnit() As PrintUnitDataTable
        Get
            Return _PrintUnit
        End Get
    End Property

    Public ReadOnly Property PrintResult() As PrintResultDataTable
        Get
            Return _PrintResult
        End Get
    End Property

    Public ReadOnly Property PrintLayout() As PrintLayoutDataTable
        Get
            Return _PrintLayout
        End Get
    End Property

    Public ReadOnly Property PrintDrive() As PrintDriveDataTable
        Get
            Return _PrintDrive
        End Get
    End Property

    ''' <summary>
    ''' The result list table carries per-condition, per-row columns (Cond and No). No key ties it
    ''' to PrintDrive or PrintTension, so matching rows across these tables is up to the code that
    ''' fills and reads them.
    ''' </summary>
    Public ReadOnly Property PrintResultList() As PrintResultListDataTable
        Get
            Return _PrintResultList
        End Get
    End Property

    Public ReadOnly Property PrintTension() As PrintTensionDataTable
        Get
            Return _PrintTension
        End Get
    End Property

    Public ReadOnly Property PrintSF() As PrintSFDataTable
        Get
            Return _PrintSF
        End Get
    End Property

    Public ReadOnly Property PrintServiceFactor() As PrintServiceFactorDataTable
        Get
            Return _PrintServiceFactor
        End Get
    End Property

    Public ReadOnly Property PrintUseEnvironments() As PrintUseEnvironmentsDataTable
        Get
            Return _PrintUseEnvironments
        End Get
    End Property

    Public ReadOnly Property PrintIdlers() As PrintIdlersDataTable
        Get
            Return _PrintIdlers
        End Get
    End Property

    ''' <summary>
    ''' Returns the table with SelectTension and LoadInputMethod. It is a plain accessor over the
    ''' constructor-made instance.
    ''' </summary>
    Public ReadOnly Property PrintSelect() As PrintSelectDataTable
        Get
            Return _PrintSelect
        End Get
    End Property

    Public ReadOnly Property PrintSpring() As PrintSpringDataTable
        Get
            Return _PrintSpring
        End Get
    End Property

    Public ReadOnly Property PrintMoveInfo() As PrintMoveInfoDataTable
        Get
            Return _PrintMoveInfo
        End Get
    End Property

    Public ReadOnly Property PrintMessage() As PrintMessageDataTable
        Get
            Return _PrintMessage
        End Get
    End Property

    Public ReadOnly Property PrintMessageCnt() As PrintMessageCntDataTable
        Get
            Return _PrintMessageCnt
        End Get
    End Property

    ''' <summary>
    ''' Returns the footer table. Its name matches the PrintFoot column inside it and the PrintFoot
    ''' property on PrintFootRow, but all three are separate members.
    ''' </summary>
    Public ReadOnly Property PrintFoot() As PrintFootDataTable
        Get
            Return _PrintFoot
        End Get
    End Property

    ''' <summary>
    ''' Table of one report section, with the column types of its row class.
    ''' </summary>
    Public MustInherit Class PrintTable
        Inherits DataTable

        ''' <summary>
        ''' Reads columns as name/type pairs, in order. For example, ("A", GetType(String), "B",
        ''' GetType(Boolean)) loops with i = 0 and i = 2 and adds A as String and B as Boolean. The
        ''' array must have an even length; with an odd length, the last pass reads columns(i + 1)
        ''' past the end and throws IndexOutOfRangeException.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal ParamArray columns() As Object)
            MyBase.New(name)
            ' Step 2 keeps i on the name slots, so the type is always read from the slot right
            ' after its name. With no column arguments, Length - 1 is -1 and the loop does not
            ' run, which leaves a table with no columns.
            For i As Integer = 0 To columns.Length - 1 Step 2
                ' The order of the pairs fixes each column's ordinal. Rows.Add(values) fills
                ' columns by that position. CType throws InvalidCastException if a type slot holds
                ' something other than a Type, and a repeated column name makes Columns.Add throw.
                Me.Columns.Add(CStr(columns(i)), CType(columns(i + 1), Type))
            Next
        End Sub

        ''' <summary>
        ''' Shortcut for the number of rows in Rows. Rows made by NewRow but not yet added are not
        ''' counted. Rows marked Deleted are still counted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Holds the run settings the report reads. It is the only table here with a Boolean column;
    ''' every other column is String or Byte().
    ''' </summary>
    Public Class ConfigDataTable
        Inherits PrintTable

        Public Sub New()
            ' The column names given here must match the strings used in ConfigRow's properties,
            ' because each property looks its column up by name with Me("..."). A name that exists
            ' in neither place makes the row indexer throw ArgumentException.
            MyBase.New("Config", "UserType", GetType(String), "OutUserType", GetType(String), "LDFlag", GetType(Boolean))
        End Sub

        ''' <summary>
        ''' DataTable calls this whenever it creates a row, whether through NewRow, Rows.Add with
        ''' values, or loading data. That is why the rows of this table are ConfigRow instances and
        ''' casting NewRow's result to ConfigRow succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ConfigRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row class to the base DataTable, which uses it when it needs the row type,
        ''' for example to create arrays of rows. It must name the same class that NewRowFromBuilder
        ''' creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(ConfigRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed view of one Config row. Each property reads or writes the column with the same name
    ''' through the DataRow indexer, so the row's state (Added, Modified) and its change tracking
    ''' come from DataRow itself.
    ''' </summary>
    Public Class ConfigRow
        Inherits DataRow

        ''' <summary>
        ''' Friend, so code outside this assembly cannot create rows directly; it goes through the
        ''' table's NewRow. The InternalsVisibleTo attribute in AssemblyInfo also lets VBelt.Tests
        ''' call it. Every row class below follows the same pattern.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The columns have no default values, so a new row holds DBNull until a value is set.
        ''' Reading the property before it is set makes CType throw InvalidCastException, so callers
        ''' set every field they later read.
        ''' </summary>
        Public Property UserType() As String
            Get
                ' Looks the column up by name on each call, so renaming the column in the table
                ' constructor without renaming it here makes this throw ArgumentException at run
                ' time, not at compile time.
                Return CType(Me("UserType"), String)
            End Get
            Set(ByVal value As String)
                ' Writing through the indexer marks an added and accepted row as Modified and
                ' keeps the previous value as the original version until AcceptChanges.
                Me("UserType") = value
            End Set
        End Property

        Public Property OutUserType() As String
            Get
                Return CType(Me("OutUserType"), String)
            End Get
            Set(ByVal value As String)
                Me("OutUserType") = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as a real Boolean, not as text, so it can be tested directly. It has the same
        ''' DBNull rule as the string fields: reading it before it is set throws.
        ''' </summary>
        Public Property LDFlag() As Boolean
            Get
                ' CType from a boxed Boolean unboxes the value. A DBNull value in this column
                ' makes the cast throw InvalidCastException, not return False.
                Return CType(Me("LDFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("LDFlag") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Header fields for the printed document. All three columns are String, so DocNumber is kept
    ''' as text exactly as it was entered.
    ''' </summary>
    Public Class PrintPrepareDataTable
        Inherits PrintTable

        Public Sub New()
            ' The column order Customer, Title, DocNumber is the order Rows.Add("a", "b", "c")
            ' fills: Customer = "a", Title = "b", DocNumber = "c".
            MyBase.New("PrintPrepare", "Customer", GetType(String), "Title", GetType(String), "DocNumber", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintPrepareRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintPrepareRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the header table. Its properties map one-to-one onto the three columns above
    ''' and share the Config row rules: set before read, and the names must match.
    ''' </summary>
    Public Class PrintPrepareRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Returns the stored text as is. No trimming or formatting happens here, so the report
        ''' shows whatever the filling form wrote.
        ''' </summary>
        Public Property Customer() As String
            Get
                Return CType(Me("Customer"), String)
            End Get
            Set(ByVal value As String)
                Me("Customer") = value
            End Set
        End Property

        Public Property Title() As String
            Get
                Return CType(Me("Title"), String)
            End Get
            Set(ByVal value As String)
                Me("Title") = value
            End Set
        End Property

        Public Property DocNumber() As String
            Get
                Return CType(Me("DocNumber"), String)
            End Get
            Set(ByVal value As String)
                Me("DocNumber") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Single-column table whose only field holds an image as raw bytes. Encoding and decoding the
    ''' picture happen outside this class.
    ''' </summary>
    Public Class PrintImageDataTable
        Inherits PrintTable

        Public Sub New()
            ' GetType(Byte()) makes the column's DataType a byte array, so the column holds the
            ' byte array itself, not a string.
            MyBase.New("PrintImage", "Picture", GetType(Byte()))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintImageRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintImageRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the image table. Its one property moves the byte array in and out of the
    ''' Picture column.
    ''' </summary>
    Public Class PrintImageRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The same DBNull rule applies: an unset Picture makes the getter throw. Code that may
        ''' print without an image must set the field or avoid reading it.
        ''' </summary>
        Public Property Picture() As Byte()
            Get
                ' CType to Byte() casts whatever array object the column holds. It does not
                ' convert from any other stored type.
                Return CType(Me("Picture"), Byte())
            End Get
            Set(ByVal value As Byte())
                Me("Picture") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the unit labels the report prints next to values: length, force, force per one, power
    ''' and velocity. Every one is String.
    ''' </summary>
    Public Class PrintUnitDataTable
        Inherits PrintTable

        Public Sub New()
            ' Five columns in this order. Rows.Add with values fills them by position: UnitLength
            ' first, UnitVelocity last.
            MyBase.New("PrintUnit", "UnitLength", GetType(String), "UnitForce", GetType(String), "UnitForcePerOne", GetType(String), "UnitPower", GetType(String), "UnitVelocity", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintUnitRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintUnitRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the unit labels. Each property reads and writes its own column by name.
    ''' </summary>
    Public Class PrintUnitRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' The stored value is the label text, so changing units in the report means writing a
        ''' different string here, not converting numbers.
        ''' </summary>
        Public Property UnitLength() As String
            Get
                Return CType(Me("UnitLength"), String)
            End Get
            Set(ByVal value As String)
                Me("UnitLength") = value
            End Set
        End Property

        Public Property UnitForce() As String
            Get
                Return CType(Me("UnitForce"), String)
            End Get
            Set(ByVal value As String)
                Me("UnitForce") = value
            End Set
        End Property

        Public Property UnitForcePerOne() As String
            Get
                Return CType(Me("UnitForcePerOne"), String)
            End Get
            Set(ByVal value As String)
                Me("UnitForcePerOne") = value
            End Set
        End Property

        Public Property UnitPower() As String
            Get
                Return CType(Me("UnitPower"), String)
            End Get
            Set(ByVal value As String)
                Me("UnitPower") = value
            End Set
        End Property

        Public Property UnitVelocity() As String
            Get
                Return CType(Me("UnitVelocity"), String)
            End Get
            Set(ByVal value As String)
                Me("UnitVelocity") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the summary results. Its columns are named after the labels they are shown in (the lbl
    ''' prefix), and all eleven are strings.
    ''' </summary>
    Public Class PrintResultDataTable
        Inherits PrintTable

        Public Sub New()
            ' Eleven pairs. The lbl names here must match PrintResultRow's properties character
            ' for character, because each getter and setter indexes the row by that string.
            MyBase.New("PrintResult", "lblArea", GetType(String), "lblBeltSpec", GetType(String), "lblForm", GetType(String), "lblBeltSize", GetType(String), "lblBeltNumber", GetType(String), "lblBeltLength", GetType(String), "lblLogicTension", GetType(String), "lblInstallTension", GetType(String), "lblReInstallTension", GetType(String), "lblSFResult", GetType(String), "lblLife", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintResultRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintResultRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the result summary. Setting one field does not touch the others, so any field
    ''' never set stays DBNull and throws when read.
    ''' </summary>
    Public Class PrintResultRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Stored as text, as given. The derived result behind it is computed elsewhere and only
        ''' its formatted text lands here.
        ''' </summary>
        Public Property lblArea() As String
            Get
                Return CType(Me("lblArea"), String)
            End Get
            Set(ByVal value As String)
                Me("lblArea") = value
            End Set
        End Property

        Public Property lblBeltSpec() As String
            Get
                Return CType(Me("lblBeltSpec"), String)
            End Get
            Set(ByVal value As String)
                Me("lblBeltSpec") = value
            End Set
        End Property

        Public Property lblForm() As String
            Get
                Return CType(Me("lblForm"), String)
            End Get
            Set(ByVal value As String)
                Me("lblForm") = value
            End Set
        End Property

        Public Property lblBeltSize() As String
            Get
                Return CType(Me("lblBeltSize"), String)
            End Get
            Set(ByVal value As String)
                Me("lblBeltSize") = value
            End Set
        End Property

        Public Property lblBeltNumber() As String
            Get
                Return CType(Me("lblBeltNumber"), String)
            End Get
            Set(ByVal value As String)
                Me("lblBeltNumber") = value
            End Set
        End Property

        Public Property lblBeltLength() As String
            Get
                Return CType(Me("lblBeltLength"), String)
            End Get
            Set(ByVal value As String)
                Me("lblBeltLength") = value
            End Set
        End Property

        Public Property lblLogicTension() As String
            Get
                Return CType(Me("lblLogicTension"), String)
            End Get
            Set(ByVal value As String)
                Me("lblLogicTension") = value
            End Set
        End Property

        Public Property lblInstallTension() As String
            Get
                Return CType(Me("lblInstallTension"), String)
            End Get
            Set(ByVal value As String)
                Me("lblInstallTension") = value
            End Set
        End Property

        Public Property lblReInstallTension() As String
            Get
                Return CType(Me("lblReInstallTension"), String)
            End Get
            Set(ByVal value As String)
                Me("lblReInstallTension") = value
            End Set
        End Property

        Public Property lblSFResult() As String
            Get
                Return CType(Me("lblSFResult"), String)
            End Get
            Set(ByVal value As String)
                Me("lblSFResult") = value
            End Set
        End Property

        Public Property lblLife() As String
            Get
                Return CType(Me("lblLife"), String)
            End Get
            Set(ByVal value As String)
                Me("lblLife") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per layout point: point number, coordinates, pulley, contact arc, span length and
    ''' center distance, all kept as formatted text.
    ''' </summary>
    Public Class PrintLayoutDataTable
        Inherits PrintTable

        Public Sub New()
            ' Because No, Xcoord and the other columns are String, a DataView or Select sort on
            ' them compares text. For example, "10" sorts before "9", so ordering rows by number
            ' needs the rows added in the wanted order.
            MyBase.New("PrintLayout", "No", GetType(String), "Xcoord", GetType(String), "Ycoord", GetType(String), "Pulley", GetType(String), "ArcContact", GetType(String), "SpanLen", GetType(String), "CenterDistance", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintLayoutRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintLayoutRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for one layout point. With no primary key on the table, two rows with the same No
    ''' can both be added.
    ''' </summary>
    Public Class PrintLayoutRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' No is stored as String, so it holds whatever text the filler writes, not a checked
        ''' integer.
        ''' </summary>
        Public Property No() As String
            Get
                Return CType(Me("No"), String)
            End Get
            Set(ByVal value As String)
                Me("No") = value
            End Set
        End Property

        Public Property Xcoord() As String
            Get
                Return CType(Me("Xcoord"), String)
            End Get
            Set(ByVal value As String)
                Me("Xcoord") = value
            End Set
        End Property

        Public Property Ycoord() As String
            Get
                Return CType(Me("Ycoord"), String)
            End Get
            Set(ByVal value As String)
                Me("Ycoord") = value
            End Set
        End Property

        Public Property Pulley() As String
            Get
                Return CType(Me("Pulley"), String)
            End Get
            Set(ByVal value As String)
                Me("Pulley") = value
            End Set
        End Property

        Public Property ArcContact() As String
            Get
                Return CType(Me("ArcContact"), String)
            End Get
            Set(ByVal value As String)
                Me("ArcContact") = value
            End Set
        End Property

        Public Property SpanLen() As String
            Get
                Return CType(Me("SpanLen"), String)
            End Get
            Set(ByVal value As String)
                Me("SpanLen") = value
            End Set
        End Property

        Public Property CenterDistance() As String
            Get
                Return CType(Me("CenterDistance"), String)
            End Get
            Set(ByVal value As String)
                Me("CenterDistance") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Per-condition drive values (Cond, Velocity, CentTension), all as strings. A report can hold
    ''' several rows, one per Cond.
    ''' </summary>
    Public Class PrintDriveDataTable
        Inherits PrintTable

        Public Sub New()
            ' Positional fill order is Cond, Velocity, CentTension. For example, Rows.Add("1",
            ' "12.3", "45") stores Cond = "1", Velocity = "12.3", CentTension = "45".
            MyBase.New("PrintDrive", "Cond", GetType(String), "Velocity", GetType(String), "CentTension", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintDriveRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintDriveRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the drive table. Its Cond column has the same name as the Cond columns in the
    ''' result list and tension tables, but nothing links them.
    ''' </summary>
    Public Class PrintDriveRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Kept as text so the report can print a condition label directly. Matching it against
        ''' other tables compares the strings exactly.
        ''' </summary>
        Public Property Cond() As String
            Get
                Return CType(Me("Cond"), String)
            End Get
            Set(ByVal value As String)
                Me("Cond") = value
            End Set
        End Property

        Public Property Velocity() As String
            Get
                Return CType(Me("Velocity"), String)
            End Get
            Set(ByVal value As String)
                Me("Velocity") = value
            End Set
        End Property

        Public Property CentTension() As String
            Get
                Return CType(Me("CentTension"), String)
            End Get
            Set(ByVal value As String)
                Me("CentTension") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The widest table here, with thirteen columns per (Cond, No) row. It carries the power,
    ''' factor and belt-count figures listed in the result grid.
    ''' </summary>
    Public Class PrintResultListDataTable
        Inherits PrintTable

        Public Sub New()
            ' Column names are used exactly as given, including SpeedFacter, ArcContactFacter,
            ' LengthFacter and TransPowerwK. The row properties index by these same strings, so
            ' both sides must stay spelled identically.
            MyBase.New("PrintResultList", "Cond", GetType(String), "No", GetType(String), "Rpm", GetType(String), "TransPower", GetType(String), "DesignPower", GetType(String), "TransPowerwK", GetType(String), "SpeedFacter", GetType(String), "ArcContactFacter", GetType(String), "TransPowerCorrect", GetType(String), "LengthFacter", GetType(String), "NeedNumber", GetType(String), "SelectNumber", GetType(String), "SpanTension", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintResultListRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintResultListRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the result list. Each of its thirteen properties reads or writes one column of
    ''' the same name.
    ''' </summary>
    Public Class PrintResultListRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Cond and No together identify a row for display only. There is no unique constraint, so
        ''' repeated pairs are kept as separate rows.
        ''' </summary>
        Public Property Cond() As String
            Get
                Return CType(Me("Cond"), String)
            End Get
            Set(ByVal value As String)
                Me("Cond") = value
            End Set
        End Property

        Public Property No() As String
            Get
                Return CType(Me("No"), String)
            End Get
            Set(ByVal value As String)
                Me("No") = value
            End Set
        End Property

        Public Property Rpm() As String
            Get
                Return CType(Me("Rpm"), String)
            End Get
            Set(ByVal value As String)
                Me("Rpm") = value
            End Set
        End Property

        Public Property TransPower() As String
            Get
                Return CType(Me("TransPower"), String)
            End Get
            Set(ByVal value As String)
                Me("TransPower") = value
            End Set
        End Property

        Public Property DesignPower() As String
            Get
                Return CType(Me("DesignPower"), String)
            End Get
            Set(ByVal value As String)
                Me("DesignPower") = value
            End Set
        End Property

        Public Property TransPowerwK() As String
            Get
                Return CType(Me("TransPowerwK"), String)
            End Get
            Set(ByVal value As String)
                Me("TransPowerwK") = value
            End Set
        End Property

        ''' <summary>
        ''' The factor is stored as the already formatted text, so any rounding happened before it
        ''' was written here.
        ''' </summary>
        Public Property SpeedFacter() As String
            Get
                Return CType(Me("SpeedFacter"), String)
            End Get
            Set(ByVal value As String)
                Me("SpeedFacter") = value
            End Set
        End Property

        Public Property ArcContactFacter() As String
            Get
                Return CType(Me("ArcContactFacter"), String)
            End Get
            Set(ByVal value As String)
                Me("ArcContactFacter") = value
            End Set
        End Property

        Public Property TransPowerCorrect() As String
            Get
                Return CType(Me("TransPowerCorrect"), String)
            End Get
            Set(ByVal value As String)
                Me("TransPowerCorrect") = value
            End Set
        End Property

        Public Property LengthFacter() As String
            Get
                Return CType(Me("LengthFacter"), String)
            End Get
            Set(ByVal value As String)
                Me("LengthFacter") = value
            End Set
        End Property

        Public Property NeedNumber() As String
            Get
                Return CType(Me("NeedNumber"), String)
            End Get
            Set(ByVal value As String)
                Me("NeedNumber") = value
            End Set
        End Property

        Public Property SelectNumber() As String
            Get
                Return CType(Me("SelectNumber"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectNumber") = value
            End Set
        End Property

        Public Property SpanTension() As String
            Get
                Return CType(Me("SpanTension"), String)
            End Get
            Set(ByVal value As String)
                Me("SpanTension") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Eleven columns per (Cond, No) row: deflection length, deflection tension and frequency each
    ''' for three states (New, Re, Min), plus static and dynamic shaft load.
    ''' </summary>
    Public Class PrintTensionDataTable
        Inherits PrintTable

        Public Sub New()
            ' The column order here is the positional order Rows.Add(values) uses: Cond, No,
            ' DefLength, the three DefTension columns, the three Frequency columns, then the two
            ' ShaftLoad columns.
            MyBase.New("PrintTension", "Cond", GetType(String), "No", GetType(String), "DefLength", GetType(String), "DefTensionNew", GetType(String), "DefTensionRe", GetType(String), "DefTensionMin", GetType(String), "FrequencyNew", GetType(String), "FrequencyRe", GetType(String), "FrequencyMin", GetType(String), "ShaftLoadStatic", GetType(String), "ShaftLoadDynamic", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintTensionRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintTensionRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the tension table. It follows the same name-lookup and set-before-read rules
    ''' as the other row classes.
    ''' </summary>
    Public Class PrintTensionRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Cond() As String
            Get
                Return CType(Me("Cond"), String)
            End Get
            Set(ByVal value As String)
                Me("Cond") = value
            End Set
        End Property

        Public Property No() As String
            Get
                Return CType(Me("No"), String)
            End Get
            Set(ByVal value As String)
                Me("No") = value
            End Set
        End Property

        Public Property DefLength() As String
            Get
                Return CType(Me("DefLength"), String)
            End Get
            Set(ByVal value As String)
                Me("DefLength") = value
            End Set
        End Property

        ''' <summary>
        ''' The New, Re and Min variants are separate columns, so a maintainer adding a fourth state
        ''' must add a column pair in the constructor and a matching property here.
        ''' </summary>
        Public Property DefTensionNew() As String
            Get
                Return CType(Me("DefTensionNew"), String)
            End Get
            Set(ByVal value As String)
                Me("DefTensionNew") = value
            End Set
        End Property

        Public Property DefTensionRe() As String
            Get
                Return CType(Me("DefTensionRe"), String)
            End Get
            Set(ByVal value As String)
                Me("DefTensionRe") = value
            End Set
        End Property

        Public Property DefTensionMin() As String
            Get
                Return CType(Me("DefTensionMin"), String)
            End Get
            Set(ByVal value As String)
                Me("DefTensionMin") = value
            End Set
        End Property

        Public Property FrequencyNew() As String
            Get
                Return CType(Me("FrequencyNew"), String)
            End Get
            Set(ByVal value As String)
                Me("FrequencyNew") = value
            End Set
        End Property

        Public Property FrequencyRe() As String
            Get
                Return CType(Me("FrequencyRe"), String)
            End Get
            Set(ByVal value As String)
                Me("FrequencyRe") = value
            End Set
        End Property

        Public Property FrequencyMin() As String
            Get
                Return CType(Me("FrequencyMin"), String)
            End Get
            Set(ByVal value As String)
                Me("FrequencyMin") = value
            End Set
        End Property

        Public Property ShaftLoadStatic() As String
            Get
                Return CType(Me("ShaftLoadStatic"), String)
            End Get
            Set(ByVal value As String)
                Me("ShaftLoadStatic") = value
            End Set
        End Property

        Public Property ShaftLoadDynamic() As String
            Get
                Return CType(Me("ShaftLoadDynamic"), String)
            End Get
            Set(ByVal value As String)
                Me("ShaftLoadDynamic") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the service factor breakdown: the result label, the machine, the driving unit and the
    ''' running time, one string each.
    ''' </summary>
    Public Class PrintSFDataTable
        Inherits PrintTable

        Public Sub New()
            ' Four String columns. lblResultService carries the lbl prefix like the PrintResult
            ' columns and must match the row property of the same name.
            MyBase.New("PrintSF", "lblResultService", GetType(String), "UseMachine", GetType(String), "DrivingUnit", GetType(String), "RunningTime", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintSFRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintSFRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the service factor breakdown, with one property per column.
    ''' </summary>
    Public Class PrintSFRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Stores the label text already composed, not the numeric factor, which PrintServiceFactor
        ''' keeps in its own table.
        ''' </summary>
        Public Property lblResultService() As String
            Get
                Return CType(Me("lblResultService"), String)
            End Get
            Set(ByVal value As String)
                Me("lblResultService") = value
            End Set
        End Property

        Public Property UseMachine() As String
            Get
                Return CType(Me("UseMachine"), String)
            End Get
            Set(ByVal value As String)
                Me("UseMachine") = value
            End Set
        End Property

        Public Property DrivingUnit() As String
            Get
                Return CType(Me("DrivingUnit"), String)
            End Get
            Set(ByVal value As String)
                Me("DrivingUnit") = value
            End Set
        End Property

        Public Property RunningTime() As String
            Get
                Return CType(Me("RunningTime"), String)
            End Get
            Set(ByVal value As String)
                Me("RunningTime") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Single-column table for the factor value as text. Kept apart from PrintSF, so the report can
    ''' bind it separately.
    ''' </summary>
    Public Class PrintServiceFactorDataTable
        Inherits PrintTable

        Public Sub New()
            ' One pair, giving one String column named SF. The loop in PrintTable runs once, with
            ' i = 0.
            MyBase.New("PrintServiceFactor", "SF", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintServiceFactorRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintServiceFactorRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the factor table. Its only property reads and writes SF.
    ''' </summary>
    Public Class PrintServiceFactorRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property SF() As String
            Get
                Return CType(Me("SF"), String)
            End Get
            Set(ByVal value As String)
                Me("SF") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per environment line, each in the Env column. The number of rows decides how many
    ''' lines the report lists.
    ''' </summary>
    Public Class PrintUseEnvironmentsDataTable
        Inherits PrintTable

        Public Sub New()
            ' A single String column. Duplicate lines are allowed because the table has no key.
            MyBase.New("PrintUseEnvironments", "Env", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintUseEnvironmentsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintUseEnvironmentsRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for one environment line.
    ''' </summary>
    Public Class PrintUseEnvironmentsRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Env() As String
            Get
                Return CType(Me("Env"), String)
            End Get
            Set(ByVal value As String)
                Me("Env") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per idler entry: its description and a count, both as text.
    ''' </summary>
    Public Class PrintIdlersDataTable
        Inherits PrintTable

        Public Sub New()
            ' Numbers is String, so any total over idlers has to parse the text. The table does
            ' not sum or check it.
            MyBase.New("PrintIdlers", "Idler", GetType(String), "Numbers", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintIdlersRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintIdlersRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for one idler entry, mapping Idler and Numbers by name.
    ''' </summary>
    Public Class PrintIdlersRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Idler() As String
            Get
                Return CType(Me("Idler"), String)
            End Get
            Set(ByVal value As String)
                Me("Idler") = value
            End Set
        End Property

        Public Property Numbers() As String
            Get
                Return CType(Me("Numbers"), String)
            End Get
            Set(ByVal value As String)
                Me("Numbers") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds how the tension was chosen and how the load was entered, each as the text shown on the
    ''' report.
    ''' </summary>
    Public Class PrintSelectDataTable
        Inherits PrintTable

        Public Sub New()
            ' Two String columns, SelectTension then LoadInputMethod, in that positional order.
            MyBase.New("PrintSelect", "SelectTension", GetType(String), "LoadInputMethod", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintSelectRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintSelectRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the selection method fields.
    ''' </summary>
    Public Class PrintSelectRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property SelectTension() As String
            Get
                Return CType(Me("SelectTension"), String)
            End Get
            Set(ByVal value As String)
                Me("SelectTension") = value
            End Set
        End Property

        Public Property LoadInputMethod() As String
            Get
                Return CType(Me("LoadInputMethod"), String)
            End Get
            Set(ByVal value As String)
                Me("LoadInputMethod") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Spring-related figures: a length, belt and spring angles and tensions, and belt and spring
    ''' forces, all as formatted text.
    ''' </summary>
    Public Class PrintSpringDataTable
        Inherits PrintTable

        Public Sub New()
            ' Has a column named Length, as does PrintMoveInfo. The names are scoped to their own
            ' table, so the two do not clash.
            MyBase.New("PrintSpring", "Length", GetType(String), "BeltTension", GetType(String), "AngleTension", GetType(String), "AngleSpring", GetType(String), "BeltForce", GetType(String), "SpringForce", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintSpringRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintSpringRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the spring figures.
    ''' </summary>
    Public Class PrintSpringRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Reads this row's own Length column. The same property name on PrintMoveInfoRow is a
        ''' different member on a different table.
        ''' </summary>
        Public Property Length() As String
            Get
                Return CType(Me("Length"), String)
            End Get
            Set(ByVal value As String)
                Me("Length") = value
            End Set
        End Property

        Public Property BeltTension() As String
            Get
                Return CType(Me("BeltTension"), String)
            End Get
            Set(ByVal value As String)
                Me("BeltTension") = value
            End Set
        End Property

        Public Property AngleTension() As String
            Get
                Return CType(Me("AngleTension"), String)
            End Get
            Set(ByVal value As String)
                Me("AngleTension") = value
            End Set
        End Property

        Public Property AngleSpring() As String
            Get
                Return CType(Me("AngleSpring"), String)
            End Get
            Set(ByVal value As String)
                Me("AngleSpring") = value
            End Set
        End Property

        Public Property BeltForce() As String
            Get
                Return CType(Me("BeltForce"), String)
            End Get
            Set(ByVal value As String)
                Me("BeltForce") = value
            End Set
        End Property

        Public Property SpringForce() As String
            Get
                Return CType(Me("SpringForce"), String)
            End Get
            Set(ByVal value As String)
                Me("SpringForce") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes a pulley move: its type, target length, linear and rotational amounts, direction,
    ''' and resulting X, Y and Length, nine strings in all.
    ''' </summary>
    Public Class PrintMoveInfoDataTable
        Inherits PrintTable

        Public Sub New()
            ' Nine pairs in this order, which is also the positional order for Rows.Add(values):
            ' MoveType first, Length last.
            MyBase.New("PrintMoveInfo", "MoveType", GetType(String), "TargetLength", GetType(String), "LinearMove", GetType(String), "Direction", GetType(String), "Rotation", GetType(String), "RotationalMove", GetType(String), "X", GetType(String), "Y", GetType(String), "Length", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintMoveInfoRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintMoveInfoRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for one move description. Its X and Y properties are text copies of coordinates,
    ''' not numbers.
    ''' </summary>
    Public Class PrintMoveInfoRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property MoveType() As String
            Get
                Return CType(Me("MoveType"), String)
            End Get
            Set(ByVal value As String)
                Me("MoveType") = value
            End Set
        End Property

        Public Property TargetLength() As String
            Get
                Return CType(Me("TargetLength"), String)
            End Get
            Set(ByVal value As String)
                Me("TargetLength") = value
            End Set
        End Property

        Public Property LinearMove() As String
            Get
                Return CType(Me("LinearMove"), String)
            End Get
            Set(ByVal value As String)
                Me("LinearMove") = value
            End Set
        End Property

        Public Property Direction() As String
            Get
                Return CType(Me("Direction"), String)
            End Get
            Set(ByVal value As String)
                Me("Direction") = value
            End Set
        End Property

        Public Property Rotation() As String
            Get
                Return CType(Me("Rotation"), String)
            End Get
            Set(ByVal value As String)
                Me("Rotation") = value
            End Set
        End Property

        Public Property RotationalMove() As String
            Get
                Return CType(Me("RotationalMove"), String)
            End Get
            Set(ByVal value As String)
                Me("RotationalMove") = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the coordinate as text. The one-letter property name matches the one-letter column
        ''' name it indexes.
        ''' </summary>
        Public Property X() As String
            Get
                Return CType(Me("X"), String)
            End Get
            Set(ByVal value As String)
                Me("X") = value
            End Set
        End Property

        Public Property Y() As String
            Get
                Return CType(Me("Y"), String)
            End Get
            Set(ByVal value As String)
                Me("Y") = value
            End Set
        End Property

        Public Property Length() As String
            Get
                Return CType(Me("Length"), String)
            End Get
            Set(ByVal value As String)
                Me("Length") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per message line printed on the report. The row count equals the number of lines
    ''' added.
    ''' </summary>
    Public Class PrintMessageDataTable
        Inherits PrintTable

        Public Sub New()
            ' A single String column named Message, with the same name as the row property that
            ' reads it.
            MyBase.New("PrintMessage", "Message", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintMessageRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintMessageRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for one message line.
    ''' </summary>
    Public Class PrintMessageRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Message() As String
            Get
                Return CType(Me("Message"), String)
            End Get
            Set(ByVal value As String)
                Me("Message") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds the message count as text in its own table, separate from the PrintMessage rows.
    ''' Nothing here keeps it equal to PrintMessage.Count.
    ''' </summary>
    Public Class PrintMessageCntDataTable
        Inherits PrintTable

        Public Sub New()
            ' A single String column. Any count stored here is whatever text the filler wrote.
            MyBase.New("PrintMessageCnt", "MessageCnt", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintMessageCntRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintMessageCntRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the message count.
    ''' </summary>
    Public Class PrintMessageCntRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Reads the count as a string. Code that needs a number must parse it.
        ''' </summary>
        Public Property MessageCnt() As String
            Get
                Return CType(Me("MessageCnt"), String)
            End Get
            Set(ByVal value As String)
                Me("MessageCnt") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Footer data: the footer text, a second text field, and a logo image as raw bytes. It is one
    ''' of only two tables with a Byte() column.
    ''' </summary>
    Public Class PrintFootDataTable
        Inherits PrintTable

        Public Sub New()
            ' The column names here, including PritntFootVer, must match the strings in
            ' PrintFootRow exactly, because each property indexes the row by name.
            MyBase.New("PrintFoot", "PrintFoot", GetType(String), "PritntFootVer", GetType(String), "PrintFootLogo", GetType(Byte()))
        End Sub

        ''' <summary>
        ''' Makes every row this table creates a PrintFootRow, so NewRow's result can be cast to
        ''' that type.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New PrintFootRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(PrintFootRow)
        End Function
    End Class

    ''' <summary>
    ''' Typed row for the footer, with two text fields and one byte-array field.
    ''' </summary>
    Public Class PrintFootRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property PrintFoot() As String
            Get
                Return CType(Me("PrintFoot"), String)
            End Get
            Set(ByVal value As String)
                Me("PrintFoot") = value
            End Set
        End Property

        ''' <summary>
        ''' Keep the property and its column string spelled the same. Renaming only one side
        ''' compiles but throws at run time.
        ''' </summary>
        Public Property PritntFootVer() As String
            Get
                Return CType(Me("PritntFootVer"), String)
            End Get
            Set(ByVal value As String)
                Me("PritntFootVer") = value
            End Set
        End Property

        ''' <summary>
        ''' Byte-array field like PrintImageRow.Picture. An unset logo is DBNull, and reading it
        ''' makes the getter throw.
        ''' </summary>
        Public Property PrintFootLogo() As Byte()
            Get
                ' Casts the stored array object to Byte(). The column's DataType is Byte(), set in
                ' the table constructor.
                Return CType(Me("PrintFootLogo"), Byte())
            End Get
            Set(ByVal value As Byte())
                Me("PrintFootLogo") = value
            End Set
        End Property
    End Class

End Class
