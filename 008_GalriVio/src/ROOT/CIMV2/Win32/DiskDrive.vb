' Wraps one instance of the WMI class Win32_DiskDrive in the root\CimV2 namespace as a Component,
' and reads each property by name from a late-bound object held in curObj on every access.
' Constructors either bind a new ManagementObject from a scope, a path or a DeviceID key, or adopt
' an object the caller already has, and the class name or its derivation chain is checked before
' the object is accepted. The shared GetInstances and CreateInstance methods pick a scope in a
' fixed order: the argument, then StaticScope, then a fresh root\CimV2 scope. Their results come
' back wrapped through DiskDriveCollection and its enumerator. Nullable WMI values are read
' through paired IsXNull and ShouldSerializeX members, which WMIValueTypeConverter consults to
' blank out missing values in a property grid. ToDateTime and ToDmtfDateTime convert between DMTF
' datetime strings and Date.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization


Namespace ROOT.CIMV2.Win32

''' <summary>
''' Works in one of two modes. In bound mode PrivateLateBoundObject holds a ManagementObject and the
''' object can be committed, deleted or have methods invoked. In embedded mode only embeddedObj is
''' set, and the members that need a live WMI instance do nothing or return Nothing or 0. Both modes
''' read properties the same way, through curObj.
''' </summary>
Public Class DiskDrive
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built in each constructor over the same object that curObj points to, so the system
    ''' properties always describe the instance whose values the typed getters return.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only in bound mode, either by InitializeObject or by the ManagementObject constructor.
    ''' Scope, Path, CommitObject, Delete, Reset and SetPowerState all act through this field. The
    ''' ManagementBaseObject constructor leaves it Nothing.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Set to True by Initialize at the start of every constructor and exposed only through the
    ''' AutoCommit property.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object adopted by the ManagementBaseObject constructor. Every other constructor
    ''' leaves it Nothing.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Every typed getter and every IsXNull check reads through this single reference. Each
    ''' constructor that completes sets it to either PrivateLateBoundObject or embeddedObj, so the
    ''' getters do not need to know which mode is active.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. Scope, Path, CommitObject, Reset and
    ''' SetPowerState test it to decide whether a bound ManagementObject exists.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Used by CreateInstance to build its default scope. ConstructPath, GetInstances and
    ''' OriginatingNamespace spell the namespace as literals, so changing this field alone does not
    ''' move those members to another namespace.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' The fallback result of ManagementClassName, and through it the name every class check
    ''' compares against while curObj is still Nothing. ConstructPath and GetInstances use their own
    ''' literals.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_DiskDrive"
    
    ''' <summary>
    ''' One scope shared by every DiskDrive in the process. It starts as Nothing, and the shared
    ''' factory methods use it whenever they are given no scope of their own.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Passes no path, so InitializeObject skips the class check and creates an unbound
    ''' ManagementObject with default scope and options.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' Nothing for the path makes the class check short-circuit. The object is created without
        ' naming any instance.
        InitializeObject(Nothing, Nothing, Nothing)
    End Sub
    
    ''' <summary>
    ''' Builds a relative key path from the DeviceID through ConstructPath. The path's class name
    ''' already equals Win32_DiskDrive, so the check in CheckIfProperClass succeeds on the name
    ''' alone without fetching the instance.
    ''' </summary>
    Public Sub New(ByVal keyDeviceID As String)
        MyBase.New
        ' The ManagementPath parses the string built by ConstructPath, so its ClassName is
        ' Win32_DiskDrive when InitializeObject compares it.
        InitializeObject(Nothing, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ''' <summary>
    ''' Same as the key-only constructor, but the object is bound in the given scope, for example a
    ''' remote machine's namespace, instead of the default one.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
        MyBase.New
        InitializeObject(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyDeviceID)), Nothing)
    End Sub
    
    ''' <summary>
    ''' Lets the caller supply ObjectGetOptions, such as a timeout, for when the instance is
    ''' fetched. The scope is left to System.Management's default.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        InitializeObject(Nothing, path, getOptions)
    End Sub
    
    ''' <summary>
    ''' The path may name any class. If its class name is not Win32_DiskDrive, CheckIfProperClass
    ''' binds it and inspects the fetched object's class and ancestors before accepting it.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        MyBase.New
        InitializeObject(mgmtScope, path, Nothing)
    End Sub
    
    ''' <summary>
    ''' The scope and options are both left to the defaults. An ArgumentException is raised if the
    ''' path's class is neither Win32_DiskDrive nor derived from it.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        MyBase.New
        InitializeObject(Nothing, path, Nothing)
    End Sub
    
    ''' <summary>
    ''' Every path-based overload funnels into InitializeObject with the same argument order: scope,
    ''' path, options. This overload just forwards all three unchanged.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        InitializeObject(mgmtScope, path, getOptions)
    End Sub
    
    ''' <summary>
    ''' Adopts an existing ManagementObject in bound mode, for example one produced by a search or
    ''' by ManagementClass.CreateInstance. Overload resolution picks this constructor over the
    ''' ManagementBaseObject one whenever the argument's static type is ManagementObject.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Runs before the class check so that isEmbedded and AutoCommitProp are in a known state
        ' even if the check throws.
        Initialize
        ' curObj is still Nothing at this point, so ManagementClassName yields Win32_DiskDrive.
        ' The object is therefore accepted if its own class is Win32_DiskDrive, or if that name
        ' appears in its __DERIVATION list.
        If (CheckIfProperClass(theObject) = true) Then
            ' The caller's object is stored as is. Later changes made through it and through this
            ' wrapper refer to the same WMI object.
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("El nombre de clase no coincide.")
        End If
    End Sub
    
    ''' <summary>
    ''' Adopts an object in embedded mode, for example a value held inside another object's
    ''' property. Here Scope and Path return Nothing, CommitObject does nothing, and Reset and
    ''' SetPowerState return 0 without calling WMI. A ManagementObject passed through a variable
    ''' typed as ManagementBaseObject also lands here.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Initialize
        ' Performs the same class-or-ancestor test as the bound constructor. Again it runs while
        ' curObj is Nothing, so the comparison is against Win32_DiskDrive.
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Set last, after the check has passed, so a rejected object leaves isEmbedded at the
            ' False that Initialize assigned.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("El nombre de clase no coincide.")
        End If
    End Sub
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed string. It does not reflect the scope the object was actually bound in,
            ' which may be a remote or differently named namespace.
            Return "root\CimV2"
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the class name the code was built for, and replaces it with the live
            ' object's __CLASS when one is available.
            Dim strRet As String = CreatedClassName
            ' The test needs an object that has a class path. For an object bound to a subclass,
            ' the name returned is that subclass, and later class checks, such as the one in the
            ' Path setter, compare against that subclass name.
            If ((Not (curObj) Is Nothing)  _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CType(curObj("__CLASS"),String)
                ' If the object reports no class name, the result falls back to Win32_DiskDrive,
                ' so callers always get a usable name to compare against.
                If ((strRet Is Nothing)  _
                            OrElse (strRet Is String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' The wrapper was created over the same object as curObj in the constructor, so its
            ' __PATH, __CLASS and other values match this instance.
            Return PrivateSystemProperties
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj in both modes, so callers can read WMI properties that have no typed
            ' getter here, or write values directly to the underlying object.
            Return curObj
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so the getter returns Nothing instead
            ' of touching PrivateLateBoundObject, which is Nothing in that mode.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' In embedded mode the assignment is silently ignored rather than raising an error.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Only stores a flag. The shown commit methods write back only when called explicitly,
            ' whatever this property holds.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <BrowsableAttribute(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Returns Nothing for embedded objects. Otherwise it returns the ManagementObject's
            ' own path, which identifies the instance this wrapper reads from.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' Validates the new path against ManagementClassName before any assignment. If the
                ' path names a different class, CheckIfProperClass fetches the object at that
                ' path, so an invalid path can fail here with a WMI error before the
                ' ArgumentException is ever reached.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("El nombre de clase no coincide.")
                End If
                ' Rebinding the ManagementObject changes what every getter returns, because curObj
                ' refers to the same object.
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Returns whatever was last assigned. Nothing means the factory methods build a fresh
            ' root\CimV2 scope on each call.
            Return statMgmtScope
        End Get
        Set
            ' Affects every later GetInstances and CreateInstance call in the process that passes
            ' no scope, including calls from other threads, since the field is Shared.
            statMgmtScope = value
        End Set
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAvailabilityNull() As Boolean
        Get
            ' Reads the property fresh from curObj on each call. Its result drives
            ' ShouldSerializeAvailability and so decides whether a property grid shows the value
            ' or the converter's NULL_ENUM_VALUE text.
            If (Not (curObj("Availability")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La disponibilidad y estado del dispositivo. Por ejemplo, la propiedad disp" & _ 
        "onibilidad, indica que el dispositivo está en funcionamiento y tiene energía tota" & _ 
        "l (valor=3), o se encuentra en un estado de aviso (4), prueba (5), degradado (10" & _ 
        ") o ahorro de energía (valores 13-15 y 17). En relación con los estados de ahorr" & _ 
        "o de energía, éstos se definen como sigue: Valor 13 (""Power Save - Unknown"") ind" & _ 
        "ica que se sabe que el dispositivo está en un modo de ahorro de energía, pero se" & _ 
        " desconoce su estado exacto en este modo; 14 (""Power Save - Low Power Mode"") ind" & _ 
        "ica que el dispositivo está en un estado de  ahorro de energía, pero sigue funci" & _ 
        "onando y puede exhibir una baja de rendimiento;  15 (""Power Save - Standby"") desc" & _ 
        "ribe que el sistema no está en funcionamiento, pero que se podría poner en operac" & _ 
        "ión ""rápidamente""; y valor 17 (""Power Save - Warning"") indica que el equipo está" & _ 
        " en un estado de aviso, aunque está también en modo de ahorro de energía.")>  _
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property Availability() As AvailabilityValues
        Get
            ' An absent value is mapped to 0, which is the NULL_ENUM_VALUE member of
            ' AvailabilityValues, so a missing availability is distinguishable from every real
            ' code.
            If (curObj("Availability") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),AvailabilityValues)
            Else
                ' Convert.ToInt32 accepts the boxed integer WMI supplies and widens it before the
                ' enum cast. For example, a stored 3 comes back as Funcionar_Energía_completa. A
                ' number with no named member still casts, and is returned as a bare integer
                ' value.
                Return CType(System.Convert.ToInt32(curObj("Availability")),AvailabilityValues)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsBytesPerSectorNull() As Boolean
        Get
            ' Sits beside BytesPerSector because that getter returns 0 for an absent value, and
            ' only this check tells a missing value apart from a stored 0.
            If (Not (curObj("BytesPerSector")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad BytesPerSector indica el número de bytes de cada sector para" & _ 
        " la unidad física de disco." & vbLf & _ 
        "Ejemplo: 512"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property BytesPerSector() As UInt32
        Get
            ' Absent values become 0 instead of Nothing, because UInt32 cannot hold Nothing.
            If (curObj("BytesPerSector") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Direct CType unboxing. Under Option Strict Off it relies on the runtime
                ' conversion of whatever numeric type WMI boxed for this property.
                Return CType(curObj("BytesPerSector"),UInt32)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("Capacidades del dispositivo de accesoa medios. Por ejemplo, el dispositivo" & _ 
        " puede ser compatible con ""Random Access"", medios extraíbles y ""Automatic Cleanin" & _ 
        "g"". En este caso, los valores 3, 7 y 9 se escribirán en la matriz. " & vbLf & _ 
        "Varios de los valores enumerados requeridos necesitan alguna explicación: 1) Valo" & _ 
        "r 11, Supports Dual Sided Media, distingue entre un dispositivo al que se puede " & _ 
        "obtener acceso por los dos lados del medio de doble lado y, un dispositivo que l" & _ 
        "ee sólo un lado y requiere que se de la vuelta al medio; y, 2) Valor 12, Predismo" & _ 
        "unt Eject Not Required, indica que el medio no tiene que ser expulsado explícita" & _ 
        "mente del dispositivo antes de que un PickerElement obtenga acceso a él.")>  _
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Capabilities() As CapabilitiesValues()
        Get
            ' Reads the raw WMI array once. The loop below translates it element by element into
            ' the typed enum array that is returned.
            Dim arrValues As System.Array = CType(curObj("Capabilities"),System.Array)
            ' VB array bounds are upper indices, so Length - 1 gives an array with exactly as many
            ' slots as the source. A source of 3 elements gives indices 0 to 2.
            Dim arrEnumValues((arrValues.Length - 1)) As CapabilitiesValues
            Dim i As Integer = 0
            i = 0
            Do While (i < arrValues.Length)
                ' Each element goes through Convert.ToInt32 before the enum cast, because WMI
                ' returns boxed unsigned integers that cannot be unboxed directly as the enum. For
                ' example, a source of {3, 7} becomes {Acceso_aleatorio,
                ' Acepta_medios_extraíbles}.
                arrEnumValues(i) = CType(System.Convert.ToInt32(arrValues.GetValue(i)),CapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrEnumValues
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("Una matriz de cadenas de forma libre proporcionando  explicaciones más de" & _ 
        "talladas para cualquiera de las  características de dispositivo de acceso indica" & _ 
        "das en la matriz de capacidades. Nota, cada entrada a esta matriz está relacionad" & _ 
        "a con la entrada en la matriz de capacidades ubicada en el mismo índice.")>  _
    Public ReadOnly Property CapabilityDescriptions() As String()
        Get
            ' CType of Nothing yields Nothing, so a drive without descriptions returns Nothing
            ' rather than an empty array.
            Return CType(curObj("CapabilityDescriptions"),String())
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad Caption es una descripción textual breve (cadena de una líne" & _ 
        "a) del objeto."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String getters have no IsXNull partner. Nothing already signals an absent value, and
            ' the converter's general branch handles display.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <DescriptionAttribute("Una cadena de formato libre indicando el algoritmo o herramienta que el di" & _ 
        "spositivo utiliza para admitir la compresión. Si no se puede o no se desea descri" & _ 
        "bir  la combinación (puede que no se conozca), se recomienda usar las siguientes" & _ 
        " palabras: ""Unknown"" para representar que no se conoce si el dispositivo es compa" & _ 
        "tible con las capacidades de compresión o no,  ""Compressed"" para representar que" & _ 
        " el dispositivo es compatible con las capacidades de compresión pero que su combi" & _ 
        "nación de compresión no sea conocida o no revelada, y ""Not compressed"" para repre" & _ 
        "sentar que el dispositivo no es compatible con las capacidades de compresión.")>  _
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CompressionMethod() As String
        Get
            ' Returned as the raw string WMI reports. No normalisation of the free-form text is
            ' done here.
            Return CType(curObj("CompressionMethod"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
        Get
            ' Needed alongside ConfigManagerErrorCode because that getter substitutes a sentinel
            ' for an absent value; only this check reports the absence directly.
            If (Not (curObj("ConfigManagerErrorCode")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Indica el código de error del Administrador de configuraciones de Win32. L" & _ 
        "os valores siguientes pueden ser devueltos: " & vbLf & _ 
        "0" & vbTab & "Este dispositivo funciona correctamente. " & vbLf & _ 
        "1" & vbTab & "Este dispositivo no está configurado correctamente. " & vbLf & _ 
        "2" & vbTab & "Windows no puede cargar el controlador para este dispositivo. " & vbLf & _ 
        "3" & vbTab & "El controlador de este dispositivo puede estar dañado o le falta memoria o recurso" & _ 
        "s a su sistema. " & vbLf & _ 
        "4" & vbTab & "Este dispositivo no funciona correctamente. Uno de sus controladores o el Registro" & _ 
        " pueden estar dañados. " & vbLf & _ 
        "5" & vbTab & "El controlador de este dispositivo necesita un recurso que Windows no puede admini" & _ 
        "strar. " & vbLf & _ 
        "6" & vbTab & "La configuración de inicio de este dispositivo entra en conflicto con otros dispos" & _ 
        "itivos. " & vbLf & _ 
        "7" & vbTab & "No se puede filtrar. " & vbLf & _ 
        "8" & vbTab & "Falta el cargador de controlador del dispositivo. " & vbLf & _ 
        "9" & vbTab & "Este dispositivo no funciona correctamente porque el firmware de control está info" & _ 
        "rmando incorrectamente acerca de los recursos del dispositivo. " & vbLf & _ 
        "10" & vbTab & "El dispositivo no puede se iniciar. " & vbLf & _ 
        "11" & vbTab & "Error en el dispositivo. " & vbLf & _ 
        "12" & vbTab & "Este dispositivo no puede encontrar recursos libres suficientes para utilizar. " & vbLf & _ 
        "13" & vbTab & "Windows no puede comprobar los recursos de este dispositivo. " & vbLf & _ 
        "14" & vbTab & "Este dispositivo no funcionará correctamente hasta que reinicie su equipo. " & vbLf & _ 
        "15" & vbTab & "Este dispositivo no funciona correctamente porque hay un posible problema de enume" & _ 
        "ración. " & vbLf & _ 
        "16" & vbTab & "Windows no puede identificar todos los recursos que utiliza este dispositivo. " & vbLf & _ 
        "17" & vbTab & "Este dispositivo está solicitando un tipo de recurso desconocido. " & vbLf & _ 
        "18" & vbTab & "Vuelva a instalar los controladores de este dispositivo " & vbLf & _ 
        "19" & vbTab & "Su registro debe estar dañado. " & vbLf & _ 
        "20" & vbTab & "Error al utilizar el cargador VxD. " & vbLf & _ 
        "21" & vbTab & "Error del sistema: intente cambiar el controlador de este dispositivo. Si esto no " & _ 
        "funciona, consulte la documentación de hardware. Windows está quitando este dispo" & _ 
        "sitivo. " & vbLf & _ 
        "22" & vbTab & "Este dispositivo está deshabilitado. " & vbLf & _ 
        "23" & vbTab & "Error del sistema: intente cambiar el controlador de este dispositivo. Si esto no " & _ 
        "funciona, consulte la documentación de hardware. " & vbLf & _ 
        "24" & vbTab & "Este dispositivo no está presente, no funciona correctamente o no tiene todos los" & _ 
        " controladores instalados. " & vbLf & _ 
        "25" & vbTab & "Windows aún está instalando este dispositivo. " & vbLf & _ 
        "26" & vbTab & "Windows aún está instalando este dispositivo. " & vbLf & _ 
        "27" & vbTab & "Este dispositivo no tiene una configuración de registro válida. " & vbLf & _ 
        "28" & vbTab & "Los controladores de este dispositivo no están instalados. " & vbLf & _ 
        "29" & vbTab & "Este dispositivo está deshabilitado porque el firmware no proporcionó los recursos " & _ 
        "requeridos. " & vbLf & _ 
        "30" & vbTab & "Este dispositivo está utilizando una recurso de solicitud de interrupción (IRQ) qu" & _ 
        "e ya está utilizando otro dispositivo. " & vbLf & _ 
        "31" & vbTab & "Este dispositivo no funciona correctamente porque Windows no puede cargar los cont" & _ 
        "roladores requeridos.")>  _
    Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
        Get
            ' Uses 32, the NULL_ENUM_VALUE of ConfigManagerErrorCodeValues, rather than 0 as
            ' Availability and StatusInfo do. Here 0 is the real code
            ' Este_dispositivo_funciona_correctamente_, so defaulting to 0 would report a missing
            ' value as a working device.
            If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                Return CType(System.Convert.ToInt32(32),ConfigManagerErrorCodeValues)
            Else
                ' Any stored code from 0 to 31 maps to its named member. Other numbers cast to an
                ' unnamed enum value rather than failing.
                Return CType(System.Convert.ToInt32(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
        Get
            ' Pairs with ConfigManagerUserConfig, whose getter turns an absent value into False.
            If (Not (curObj("ConfigManagerUserConfig")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Indica si el dispositivo utiliza una configuración predefinida por el usuar" & _ 
        "io.")>  _
    Public ReadOnly Property ConfigManagerUserConfig() As Boolean
        Get
            ' Convert.ToBoolean(0) is False, so an absent flag reads the same as a stored False
            ' unless IsConfigManagerUserConfigNull is checked.
            If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ConfigManagerUserConfig"),Boolean)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DescriptionAttribute("CreationClassName indica el nombre de la clase o subclase que se usa en la c" & _ 
        "reación de una instancia. Cuando se utiliza con otras propiedades clave de esta c" & _ 
        "lase, esta propiedad permite que se identifiquen de manera única todas las instan" & _ 
        "cias de esta clase."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property CreationClassName() As String
        Get
            ' Part of the key set of the class, yet read like any other property. Nothing is
            ' returned if the object has no value for it.
            Return CType(curObj("CreationClassName"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDefaultBlockSizeNull() As Boolean
        Get
            ' Lets callers and the designer tell an unreported block size from a stored 0.
            If (Not (curObj("DefaultBlockSize")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("Tamaño de bloque predeterminado, en bytes, de este dispositivo."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property DefaultBlockSize() As ULong
        Get
            ' ULong is used because the WMI value is 64-bit. Convert.ToUInt64(0) supplies the
            ' matching zero when the value is absent.
            If (curObj("DefaultBlockSize") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("DefaultBlockSize"),ULong)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad Description ofrece una descripción textual del objeto. "), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad DeviceID contiene una cadena que identifica de forma única la " & _ 
        "unidad de disco con respecto a otros dispositivos del sistema."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property DeviceID() As String
        Get
            ' The key property used by ConstructPath. Reading it back from an object built by the
            ' keyed constructor returns the stored DeviceID, as WMI reports it.
            Return CType(curObj("DeviceID"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsErrorClearedNull() As Boolean
        Get
            ' Pairs with ErrorCleared, which reports False for an absent value.
            If (Not (curObj("ErrorCleared")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("ErrorCleared es una propiedad booleana que indica que el error comunicado e" & _ 
        "n la propiedad LastErrorCode se ha resuelto ahora."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property ErrorCleared() As Boolean
        Get
            ' A missing flag becomes False, the same as a stored False, so IsErrorClearedNull is
            ' the only way to tell them apart.
            If (curObj("ErrorCleared") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ErrorCleared"),Boolean)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("ErrorDescription es una cadena de forma libre que ofrece más información a" & _ 
        "cerca del error registrado en la propiedad LastErrorCode e información acerca de " & _ 
        "cualquier acción correctiva que se pueda tomar."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ErrorDescription() As String
        Get
            ' Nothing when the device reports no error text.
            Return CType(curObj("ErrorDescription"),String)
        End Get
    End Property
    
    <DescriptionAttribute("ErrorMethodology es una cadena de forma libre que describe el tipo de detecc" & _ 
        "ión y corrección del error admitido por este dispositivo."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ErrorMethodology() As String
        Get
            Return CType(curObj("ErrorMethodology"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsIndexNull() As Boolean
        Get
            ' Particularly needed for Index, where a real index of 0 and an absent value both read
            ' as 0 through the getter below.
            If (Not (curObj("Index")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad Index indica el número de unidad física de la unidad dada. Este" & _ 
        " miembro se llena con la información de Get Drive Map Info (Obtener información d" & _ 
        "e mapa de unidades). El valor 0xFF indica que la unidad dada no se asigna a una u" & _ 
        "nidad física." & vbLf & _ 
        "Ejemplo: 1")>  _
    Public ReadOnly Property Index() As UInt32
        Get
            ' Returns 0 for an absent value, which collides with a real index of 0. Callers that
            ' must tell them apart should test IsIndexNull first.
            If (curObj("Index") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Index"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Decides both whether InstallDate parses a string and whether the designer serializes
            ' the value.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad InstallDate es un valor de fecha y hora que indica cuándo se in" & _ 
        "staló el objeto. La falta de un valor no indica que el objeto no está instalado.")>  _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' Only a present value goes to ToDateTime, which throws ArgumentOutOfRangeException
            ' for any string that is not exactly 25 characters or whose fields are not numeric or
            ' asterisks.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return ToDateTime(CType(curObj("InstallDate"),String))
            Else
                ' An absent install date is reported as DateTime.MinValue rather than Nothing,
                ' since Date is a value type.
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DescriptionAttribute("La propiedad InterfaceType indica el tipo de interfaz de la unidad física de" & _ 
        " disco." & vbLf & _ 
        "Ejemplo: SCSI"), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property InterfaceType() As String
        Get
            ' Free text from WMI, returned without checking it against any list.
            Return CType(curObj("InterfaceType"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsLastErrorCodeNull() As Boolean
        Get
            ' Pairs with LastErrorCode, whose getter maps an absent value to 0.
            If (Not (curObj("LastErrorCode")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("LastErrorCode captura el último código de error informado por el dispositivo " & _ 
        "lógico.")>  _
    Public ReadOnly Property LastErrorCode() As UInt32
        Get
            ' An absent code reads as 0, so a value of 0 alone does not prove the device recorded
            ' a zero code.
            If (curObj("LastErrorCode") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("LastErrorCode"),UInt32)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad Manufacturer indica el nombre del fabricante de la unidad de d" & _ 
        "isco." & vbLf & _ 
        "Ejemplo: Seagate"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Manufacturer() As String
        Get
            ' Nothing when the object has no value, for example when it was created by
            ' CreateInstance and not yet filled.
            Return CType(curObj("Manufacturer"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMaxBlockSizeNull() As Boolean
        Get
            ' One of several block-size checks. Each tests only its own property name.
            If (Not (curObj("MaxBlockSize")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Tamaño máximo de bloque, en bytes, de los medios a que tiene acceso este disp" & _ 
        "ositivo.")>  _
    Public ReadOnly Property MaxBlockSize() As ULong
        Get
            ' Same zero-for-absent rule as DefaultBlockSize and MinBlockSize.
            If (curObj("MaxBlockSize") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("MaxBlockSize"),ULong)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMaxMediaSizeNull() As Boolean
        Get
            ' Lets the designer skip MaxMediaSize when the drive does not report it.
            If (Not (curObj("MaxMediaSize")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Tamaño máximo, en Kbytes, de medios compatibles con este dispositivo. KBytes s" & _ 
        "e interpreta como el número de bytes multiplicado por 1000 (NO el número de bytes" & _ 
        " multiplicado por 1024).")>  _
    Public ReadOnly Property MaxMediaSize() As ULong
        Get
            ' Passed through in the unit WMI stores it in. No scaling to bytes is done here.
            If (curObj("MaxMediaSize") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("MaxMediaSize"),ULong)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMediaLoadedNull() As Boolean
        Get
            ' Pairs with MediaLoaded, which reports False for an absent value.
            If (Not (curObj("MediaLoaded")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DescriptionAttribute("La propiedad MediaLoaded determina si está cargado el medio para una unidad " & _ 
        "de disco. Para unidades de disco fijas, esta propiedad siempre será TRUE " & vbLf & _ 
        "Valores: TRUE o FALSE. Si es TRUE, el medio está cargado."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property MediaLoaded() As Boolean
        Get
            ' An absent value reads as False, which could be mistaken for no media loaded;
            ' IsMediaLoadedNull separates the two cases.
            If (curObj("MediaLoaded") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("MediaLoaded"),Boolean)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad MediaType es el tipo de medio que usa o al que tiene acceso es" & _ 
        "te dispositivo." & vbLf & _ 
        "Ejemplo: Medio extraíble"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property MediaType() As String
        Get
            ' Plain string passthrough with no enum mapping, unlike Availability or StatusInfo.
            Return CType(curObj("MediaType"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMinBlockSizeNull() As Boolean
        Get
            ' Completes the set of block-size null checks used by the ShouldSerialize methods.
            If (Not (curObj("MinBlockSize")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Tamaño mínimo de bloque, en bytes, de los medios a que tiene acceso este disp" & _ 
        "ositivo.")>  _
    Public ReadOnly Property MinBlockSize() As ULong
        Get
            ' Zero stands for absent here, as for the other block sizes.
            If (curObj("MinBlockSize") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("MinBlockSize"),ULong)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad Model indica el número de modelo del fabricante de la unidad d" & _ 
        "e disco." & vbLf & _ 
        "Ejemplo: ST32171W"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Model() As String
        Get
            ' Nothing when WMI supplies no model string.
            Return CType(curObj("Model"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("La propiedad Name define la etiqueta por la que se conoce el objeto. Cuando s" & _ 
        "e incluye en una subclase, la propiedad Name puede ser anulada como si se tratara" & _ 
        " de una propiedad Key.")>  _
    Public ReadOnly Property Name() As String
        Get
            ' Nothing when the object has no name. No fallback to Caption or DeviceID is
            ' attempted.
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNeedsCleaningNull() As Boolean
        Get
            ' Pairs with NeedsCleaning's False default.
            If (Not (curObj("NeedsCleaning")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Tipo booleano indicando que el dispositivo de acceso de medios necesita limpi" & _ 
        "arse.  La propiedad de matriz de capacidad indica si es posible la limpieza autom" & _ 
        "ática o manual. ")>  _
    Public ReadOnly Property NeedsCleaning() As Boolean
        Get
            ' False for an absent value, the same as a stored False.
            If (curObj("NeedsCleaning") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("NeedsCleaning"),Boolean)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsNumberOfMediaSupportedNull() As Boolean
        Get
            ' Pairs with NumberOfMediaSupported's zero default.
            If (Not (curObj("NumberOfMediaSupported")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("Cuando el dispositivo de acceso de medios acepta múltiples medios individual" & _ 
        "es, esta propiedad define el número máximo que puede ser aceptado o insertado."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property NumberOfMediaSupported() As UInt32
        Get
            ' Zero stands for both absent and a stored zero.
            If (curObj("NumberOfMediaSupported") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("NumberOfMediaSupported"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPartitionsNull() As Boolean
        Get
            ' Tells callers whether Partitions' 0 came from WMI or from the absent-value default.
            If (Not (curObj("Partitions")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad Partitions indica el número de particiones de esta unidad físic" & _ 
        "a de disco que reconoce el sistema operativo." & vbLf & _ 
        "Ejemplo: 2")>  _
    Public ReadOnly Property Partitions() As UInt32
        Get
            ' A drive with no reported partition count reads as 0 here.
            If (curObj("Partitions") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Partitions"),UInt32)
            End If
        End Get
    End Property
    
    <DescriptionAttribute("Indica el Id. Plug and Play Win32 del dispositivo lógico. Ejemplo: *PNP030b"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property PNPDeviceID() As String
        Get
            ' Nothing when the object carries no Plug and Play identifier.
            Return CType(curObj("PNPDeviceID"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("Indica los recursos específicos relacionados con energía de dispositivo lógic" & _ 
        "o. Los valores de la matriz, 0=""Unknown"", 1=""Not Supported"" y 2=""Disabled"" se exp" & _ 
        "lican por sí solos. El valor 3=""Enabled"" indica que las características de adminis" & _ 
        "tración de energía están habilitadas actualmente pero se desconoce el conjunto de" & _ 
        " características exacto o la información no está disponible. ""Power Saving Modes " & _ 
        "Entered Automatically"" (4) describe que un dispositivo puede cambiar su estado de " & _ 
        "energía con base en el uso u otros criterios. ""Power State Settable"" (5) indica qu" & _ 
        "e se admite el método SetPowerState. ""Power Cycling Supported"" (6) indica que se p" & _ 
        "uede invocar el método SetPowerState con la variable de entrada PowerState establ" & _ 
        "ecida a 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indica que el método Set" & _ 
        "PowerState puede ser invocado con la variable de entrada PowerState establecida " & _ 
        " a 5 (""Power Cycle"") y el parámetro Time establecido a un fecha y hora específica" & _ 
        ", o intervalo, para encendido.")>  _
    Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
        Get
            ' Same translation as Capabilities, but into PowerManagementCapabilitiesValues. For
            ' example, a stored {1} becomes {Incompatible}.
            Dim arrValues As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
            ' Sized to the source array so the returned array has one enum entry per WMI element.
            Dim arrEnumValues((arrValues.Length - 1)) As PowerManagementCapabilitiesValues
            Dim i As Integer = 0
            i = 0
            Do While (i < arrValues.Length)
                ' Element-wise Convert.ToInt32 is needed before the enum cast, as in Capabilities,
                ' because the boxed WMI numbers are not of the enum type.
                arrEnumValues(i) = CType(System.Convert.ToInt32(arrValues.GetValue(i)),PowerManagementCapabilitiesValues)
                i = (i + 1)
            Loop
            Return arrEnumValues
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
        Get
            ' Pairs with PowerManagementSupported, which reports False when absent.
            If (Not (curObj("PowerManagementSupported")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("Booleano que indica que el Dispositivo se puede administrar con energía - por" & _ 
        " ej., ponerlo en un estado de ahorro de energía. Este booleano no indica que las " & _ 
        "características de administración de energía están actualmente habilitadas, o si " & _ 
        "están deshabilitadas, las características que son compatibles. Consulte la matriz" & _ 
        " PowerManagementCapabilities para obtener esta información. Si este booleano es f" & _ 
        "also, el valor entero 1, para la cadena, ""No compatible"", debe ser la única entrad" & _ 
        "a en la matriz PowerManagementCapabilities.")>  _
    Public ReadOnly Property PowerManagementSupported() As Boolean
        Get
            ' Absent reads as False, so an unreported capability looks like an unsupported one
            ' unless the null check is used.
            If (curObj("PowerManagementSupported") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("PowerManagementSupported"),Boolean)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSCSIBusNull() As Boolean
        Get
            ' The SCSI address properties each have their own null check because each getter
            ' defaults to 0, a valid bus, port, target or unit number.
            If (Not (curObj("SCSIBus")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad SCSIBus indica el número de bus SCSI de la unidad de disco." & vbLf & _ 
        "Ejemplo: 0")>  _
    Public ReadOnly Property SCSIBus() As UInt32
        Get
            ' Zero is also a legitimate bus number, so the null check above is the only reliable
            ' way to detect an absent value.
            If (curObj("SCSIBus") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("SCSIBus"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSCSILogicalUnitNull() As Boolean
        Get
            If (Not (curObj("SCSILogicalUnit")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad SCSILogicalUnit indica el número de unidad lógica (LUN) SCSI de " & _ 
        "la unidad de disco." & vbLf & _ 
        "Ejemplo: 0")>  _
    Public ReadOnly Property SCSILogicalUnit() As UShort
        Get
            ' UShort is used for this property, so the absent-value default is built with
            ' Convert.ToUInt16 to match the return type.
            If (curObj("SCSILogicalUnit") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(curObj("SCSILogicalUnit"),UShort)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSCSIPortNull() As Boolean
        Get
            If (Not (curObj("SCSIPort")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad SCSIPort indica el número de puerto SCSI de la unidad de disco." & vbLf & _ 
        "Ejemplo: 0"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property SCSIPort() As UShort
        Get
            ' Same UShort zero default as SCSILogicalUnit.
            If (curObj("SCSIPort") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(curObj("SCSIPort"),UShort)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSCSITargetIdNull() As Boolean
        Get
            If (Not (curObj("SCSITargetId")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad SCSITargetId indica el número de identificador SCSI de la unida" & _ 
        "d de disco." & vbLf & _ 
        "Ejemplo: 0"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property SCSITargetId() As UShort
        Get
            ' Zero is a valid target id as well as the absent-value default.
            If (curObj("SCSITargetId") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(curObj("SCSITargetId"),UShort)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSectorsPerTrackNull() As Boolean
        Get
            ' Pairs with SectorsPerTrack's zero default.
            If (Not (curObj("SectorsPerTrack")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad SectorsPerTrack indica el número de sectores de cada pista de es" & _ 
        "ta unidad física de disco." & vbLf & _ 
        "Ejemplo: 63")>  _
    Public ReadOnly Property SectorsPerTrack() As UInt32
        Get
            ' A missing value reads as 0 sectors per track.
            If (curObj("SectorsPerTrack") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("SectorsPerTrack"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSignatureNull() As Boolean
        Get
            ' Pairs with Signature, which defaults to 0 when absent.
            If (Not (curObj("Signature")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad Signature se usa para identificar un disco. Puede usarse para id" & _ 
        "entificar un recurso compartido. ")>  _
    Public ReadOnly Property Signature() As UInt32
        Get
            ' Zero means either absent or a stored zero signature.
            If (curObj("Signature") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Signature"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSizeNull() As Boolean
        Get
            ' Lets the designer omit Size when the drive reports none.
            If (Not (curObj("Size")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad Size indica el tamaño de la unidad de disco. Se calcula al mult" & _ 
        "iplicar el número total de cilindros, las pistas de cada cilindro, los sectores d" & _ 
        "e cada pista y los bytes de cada sector."), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property Size() As ULong
        Get
            ' ULong holds the full 64-bit WMI value. An absent size reads as 0.
            If (curObj("Size") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("Size"),ULong)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("La propiedad Status es una cadena que indica el estado actual del objeto. Se " & _ 
        "pueden definir diversos estados operativos y no operativos. Los estados operativo" & _ 
        "s son ""OK"", ""Degraded"" y ""Pred Fail"". ""Pred Fail"" indica que quizá un elemento funci" & _ 
        "one correctamente pero que anticipe un error en el futuro cercano. Un ejemplo es" & _ 
        " un disco duro compatible con SMART. También se pueden especificar estados no ope" & _ 
        "rativos. Éstos son ""Error"", ""Starting"", ""Stopping"" y ""Service"". El último, ""Servic" & _ 
        "e"", se podría aplicar durante la creación del espejo de un disco, la recarga de " & _ 
        "una lista de permisos de usuarios u otro trabajo administrativo. No todo este tr" & _ 
        "abajo se realiza en línea y no obstante el elemento administrado no es ""OK"" ni se" & _ 
        " encuentra en uno de los otros estados.")>  _
    Public ReadOnly Property Status() As String
        Get
            ' Raw status string. Nothing when WMI supplies none.
            Return CType(curObj("Status"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsStatusInfoNull() As Boolean
        Get
            ' Decides whether StatusInfo is shown or replaced by the converter's NULL_ENUM_VALUE
            ' text.
            If (Not (curObj("StatusInfo")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("StatusInfo es una cadena que indica si el dispositivo lógico está en un esta" & _ 
        "do habilitado (valor = 3), deshabilitado (valor = 4) o algún otro estado (1) o un" & _ 
        " estado desconocido (2). Si esta propiedad no se aplica al dispositivo lógico, el" & _ 
        " valor, 5 (""No Aplicable""), debe ser usado."), _
     BrowsableAttribute(true), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property StatusInfo() As StatusInfoValues
        Get
            If (curObj("StatusInfo") Is Nothing) Then
                ' Absent maps to 0, the NULL_ENUM_VALUE member of StatusInfoValues, since the real
                ' codes start at 1.
                Return CType(System.Convert.ToInt32(0),StatusInfoValues)
            Else
                Return CType(System.Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("CreationClassName de ámbito del sistema.")>  _
    Public ReadOnly Property SystemCreationClassName() As String
        Get
            ' Returned as stored, with no check against SystemName or CreationClassName.
            Return CType(curObj("SystemCreationClassName"),String)
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("Nombre del sistema de ámbito.")>  _
    Public ReadOnly Property SystemName() As String
        Get
            ' Nothing when the object has no system name, for example a fresh instance from
            ' CreateInstance.
            Return CType(curObj("SystemName"),String)
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTotalCylindersNull() As Boolean
        Get
            ' Pairs with TotalCylinders' zero default.
            If (Not (curObj("TotalCylinders")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <DescriptionAttribute("La propiedad TotalCylinders indica el número total de cilindros de la unidad" & _ 
        " física de disco. Nota: el valor de esta propiedad se obtiene mediante funciones " & _ 
        "extendidas de la interrupción 13h del BIOS. El valor puede no ser preciso si la u" & _ 
        "nidad usa un esquema de conversión para admitir tamaños de disco de gran capacid" & _ 
        "ad. Consulte al fabricante las especificaciones concretas de la unidad." & vbLf & _ 
        "Ejemplo: 657"), _
     BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property TotalCylinders() As ULong
        Get
            ' 64-bit cylinder count. Zero when absent.
            If (curObj("TotalCylinders") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("TotalCylinders"),ULong)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTotalHeadsNull() As Boolean
        Get
            ' Pairs with TotalHeads' zero default.
            If (Not (curObj("TotalHeads")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad TotalHeads indica el número total de cabezas de la unidad de dis" & _ 
        "co. Nota: el valor de esta propiedad se obtiene mediante funciones extendidas de " & _ 
        "la interrupción 13h del BIOS. El valor puede no ser preciso si la unidad usa un e" & _ 
        "squema de conversión para admitir tamaños de disco de gran capacidad. Consulte a" & _ 
        "l fabricante las especificaciones concretas de la unidad.")>  _
    Public ReadOnly Property TotalHeads() As UInt32
        Get
            ' Absent reads as 0 heads.
            If (curObj("TotalHeads") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("TotalHeads"),UInt32)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTotalSectorsNull() As Boolean
        Get
            ' Pairs with TotalSectors' zero default.
            If (Not (curObj("TotalSectors")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad TotalSectors indica el número total de sectores de la unidad fís" & _ 
        "ica de disco. Nota: el valor de esta propiedad se obtiene mediante funciones exte" & _ 
        "ndidas de la interrupción 13h del BIOS. El valor puede no ser preciso si la unida" & _ 
        "d usa un esquema de conversión para admitir tamaños de disco de gran capacidad. " & _ 
        "Consulte al fabricante las especificaciones concretas de la unidad." & vbLf & _ 
        "Ejemplo: 2649024")>  _
    Public ReadOnly Property TotalSectors() As ULong
        Get
            ' 64-bit sector count. Zero when absent.
            If (curObj("TotalSectors") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("TotalSectors"),ULong)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTotalTracksNull() As Boolean
        Get
            ' Pairs with TotalTracks' zero default.
            If (Not (curObj("TotalTracks")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad TotalTracks indica el número total de pistas de la unidad física" & _ 
        " de disco. Nota: el valor de esta propiedad se obtiene mediante funciones extendi" & _ 
        "das de la interrupción 13h del BIOS. El valor puede no ser preciso si la unidad u" & _ 
        "sa un esquema de conversión para admitir tamaños de disco de gran capacidad. Cons" & _ 
        "ulte al fabricante las especificaciones concretas de la unidad." & vbLf & _ 
        "Ejemplo: 42048")>  _
    Public ReadOnly Property TotalTracks() As ULong
        Get
            ' 64-bit track count. Zero when absent.
            If (curObj("TotalTracks") Is Nothing) Then
                Return System.Convert.ToUInt64(0)
            Else
                Return CType(curObj("TotalTracks"),ULong)
            End If
        End Get
    End Property
    
    <BrowsableAttribute(false), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsTracksPerCylinderNull() As Boolean
        Get
            ' Pairs with TracksPerCylinder's zero default.
            If (Not (curObj("TracksPerCylinder")) Is Nothing) Then
                Return false
            Else
                Return true
            End If
        End Get
    End Property
    
    <BrowsableAttribute(true), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     TypeConverterAttribute(GetType(WMIValueTypeConverter)), _
     DescriptionAttribute("La propiedad TracksPerCylinder indica el número de pistas de cada cilindro en" & _ 
        " la unidad física de disco. Nota: el valor de esta propiedad se obtiene mediante " & _ 
        "funciones extendidas de la interrupción 13h del BIOS. El valor puede no ser precis" & _ 
        "o si la unidad usa un esquema de conversión para admitir tamaños de disco de gran" & _ 
        " capacidad. Consulte al fabricante las especificaciones concretas de la unidad." & vbLf & _ 
        "Ejemplo: 64")>  _
    Public ReadOnly Property TracksPerCylinder() As UInt32
        Get
            ' Absent reads as 0 tracks per cylinder.
            If (curObj("TracksPerCylinder") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("TracksPerCylinder"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Used by InitializeObject and by the Path setter to check a path before binding to it. The
    ''' fast path compares names only; the slow path fetches the object so its real class and
    ''' ancestry can be examined.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' The comparison ignores case and uses the invariant culture, so "win32_diskdrive" in a
        ' path matches. When it matches, no WMI call is made at all.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise a ManagementObject is created for the path and checked by the overload
            ' below. Reading its __CLASS and __DERIVATION makes System.Management fetch the
            ' instance, so a bad path or an unreachable scope fails here with a WMI error.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts an object whose own class matches ManagementClassName, or any object that lists that
    ''' class among its ancestors. This is how subclasses of Win32_DiskDrive are let through.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION holds the class's ancestor names. If one of them equals
            ' ManagementClassName, for example Win32_DiskDrive for a class derived from it, the
            ' object is accepted.
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If Not (parents) Is Nothing Then
                Dim i As Integer = 0
                i = 0
                Do While (i < parents.Length)
                    ' Each ancestor is compared with the same case-insensitive rule; the first
                    ' match returns at once.
                    If (String.Compare(CType(parents.GetValue(i),String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    i = (i + 1)
                Loop
            End If
        End If
        ' Reached when neither the class nor any ancestor matches. The constructors and the Path
        ' setter turn this into an ArgumentException.
        Return false
    End Function
    
    ''' <summary>
    ''' ComponentModel finds methods named ShouldSerialize followed by a property name through
    ''' reflection, even when they are private. Its PropertyDescriptor.ShouldSerializeValue then
    ''' calls this one, and WMIValueTypeConverter uses that answer to blank out absent values.
    ''' Renaming the property without renaming this method breaks that link.
    ''' </summary>
    Private Function ShouldSerializeAvailability() As Boolean
        If (Me.IsAvailabilityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Lets designers and the converter treat an absent BytesPerSector as having no value, instead
    ''' of showing the getter's 0.
    ''' </summary>
    Private Function ShouldSerializeBytesPerSector() As Boolean
        If (Me.IsBytesPerSectorNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' The converter's enum branch shows "NULL_ENUM_VALUE" only when this returns False and the
    ''' value it is asked to convert is Nothing.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
        If (Me.IsConfigManagerErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Boolean properties get an empty display string from the converter when this returns False
    ''' and the value is Nothing.
    ''' </summary>
    Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
        If (Me.IsConfigManagerUserConfigNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same naming convention, here for DefaultBlockSize, so the designer can omit an unreported
    ''' block size.
    ''' </summary>
    Private Function ShouldSerializeDefaultBlockSize() As Boolean
        If (Me.IsDefaultBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Keeps the grid from presenting the getter's False default as a real ErrorCleared value.
    ''' </summary>
    Private Function ShouldSerializeErrorCleared() As Boolean
        If (Me.IsErrorClearedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Especially useful for Index, whose real value can be 0. Only values actually reported are
    ''' serialized.
    ''' </summary>
    Private Function ShouldSerializeIndex() As Boolean
        If (Me.IsIndexNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Parses the 25-character DMTF layout: year at 0 to 3, month at 4 to 5, day at 6 to 7, hour at
    ''' 8 to 9, minute at 10 to 11, second at 12 to 13, a dot, microseconds at 15 to 20, then a sign
    ''' and three digits of UTC offset in minutes at 21 to 24. Any field written as asterisks keeps
    ''' the matching part of DateTime.MinValue.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' The defaults come from DateTime.MinValue, so an all-asterisk year, month or day becomes
        ' 1, and a starred time part becomes 0.
        Dim initializer As Date = DateTime.MinValue
        Dim utcString As String
        Dim tempString As String
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dtmTemp As Date
        tempString = dmtfDate
        dtmTemp = DateTime.MinValue
        utcString = String.Empty
        ' Nothing, empty and wrong-length inputs are all rejected before any Substring call, so
        ' the fixed offsets below never run past the end of the string.
        If (tempString Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (tempString.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' The exact length of 25 is required, because every field below is read at a fixed
        ' position.
        If (tempString.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' Any parse failure inside this block, such as letters in a numeric field, is rethrown as
        ' ArgumentOutOfRangeException carrying the original message, so callers see one exception
        ' type.
        Try 
            ' Handle Year
            utcString = tempString.Substring(0, 4)
            If ("****" <> utcString) Then
                year = Int32.Parse(utcString)
            End If
            ' Handle Month
            utcString = tempString.Substring(4, 2)
            If ("**" <> utcString) Then
                month = Int32.Parse(utcString)
            End If
            ' Handle Day
            utcString = tempString.Substring(6, 2)
            If ("**" <> utcString) Then
                day = Int32.Parse(utcString)
            End If
            ' Handle Hour
            utcString = tempString.Substring(8, 2)
            If ("**" <> utcString) Then
                hour = Int32.Parse(utcString)
            End If
            ' Handle Minute
            utcString = tempString.Substring(10, 2)
            If ("**" <> utcString) Then
                minute = Int32.Parse(utcString)
            End If
            ' Handle Second
            utcString = tempString.Substring(12, 2)
            If ("**" <> utcString) Then
                second = Int32.Parse(utcString)
            End If
            ' Handle Microseconds
            utcString = tempString.Substring(15, 6)
            If ("******" <> utcString) Then
                ' The DMTF field counts microseconds and a tick is 100 nanoseconds, so each
                ' microsecond is 10 ticks. For example, "000250" gives 250 × 10 = 2500 ticks.
                ticks = (Int64.Parse(utcString) * 10)
            End If
            ' Negative values can only come from a minus sign inside a field, since Int32.Parse
            ' accepts a leading sign. The check turns those into the same
            ' ArgumentOutOfRangeException.
            If ((year < 0)  _
                        OrElse (month < 0)  _
                        OrElse (day < 0)  _
                        OrElse (hour < 0)  _
                        OrElse (minute < 0)  _
                        OrElse (minute < 0)  _
                        OrElse (second < 0)  _
                        OrElse (ticks < 0)) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            Throw New System.ArgumentOutOfRangeException(Nothing, e.Message)
        End Try
        ' Built outside the Try, so an impossible combination such as month 13 or day 31 in a
        ' 30-day month raises the Date constructor's own ArgumentOutOfRangeException, not a
        ' rewrapped one.
        dtmTemp = New Date(year, month, day, hour, minute, second, 0)
        ' The microseconds are added as ticks after construction, because the Date constructor
        ' used here takes whole milliseconds only.
        dtmTemp = dtmTemp.AddTicks(ticks)
        ' Now handle offset
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtmTemp)
        Dim OffsetToBeAdjusted As Integer = 0
        Dim OffsetMins As Integer = 0
        ' There are 600,000,000 ticks in a minute, so this turns the local UTC offset into whole
        ' minutes. For example, one hour ahead gives 36,000,000,000 / 600,000,000 = 60.
        Dim OffsetToBeAdjustedAbs As Long = CType((tickOffset.Ticks / 600000000), Long)
        utcString = tempString.Substring(22, 3)
        If (utcString <> "******") Then
            ' Takes the sign and three digits at positions 21 to 24, so Int32.Parse sees text such
            ' as "+060" or "-300".
            utcString = tempString.Substring(21, 4)
            Try 
                OffsetToBeAdjusted = Int32.Parse(utcString)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException(Nothing, e.Message)
            End Try
            ' Shifts from the offset recorded in the string to the machine's local offset. With a
            ' local offset of 60 and "+000", 60 − 0 = 60 minutes are added. With "-300", 60 −
            ' (−300) = 360 minutes are added.
            OffsetMins = CType((OffsetToBeAdjustedAbs - OffsetToBeAdjusted),Integer)
            dtmTemp = dtmTemp.AddMinutes(OffsetMins)
        End If
        Return dtmTemp
    End Function
    
    ''' <summary>
    ''' Produces the 25-character DMTF form that ToDateTime reads, using the machine's local UTC
    ''' offset for the given moment. SetPowerState uses it to pass its Time argument to WMI.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        Dim utcString As String
        Dim microsecString As String
        Dim tempString As String = String.Empty
        ' The offset is taken for the date being converted, so a moment that falls in daylight
        ' saving time gets that period's offset.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        ' Same ticks-to-minutes conversion as in ToDateTime. 600,000,000 ticks equal one minute.
        Dim OffsetToBeAdjustedAbs As Long = CType((tickOffset.Ticks / 600000000), Long)
        ' The offset field has room for only three digits. An offset of more than 999 minutes
        ' either way is avoided by converting the date to UTC and writing "+000".
        If (System.Math.Abs(OffsetToBeAdjustedAbs) > 999) Then
            [date] = [date].ToUniversalTime
            tempString = "+000"
        Else
            Dim strTemp As String
            If tickOffset.Ticks >= 0 Then
                ' A positive offset is zero-padded to three digits after the sign. For example, 60
                ' minutes becomes "+060".
                tempString = ("+" _
                            + CType((tickOffset.Ticks / 600000000), Long).ToString.PadLeft(3, "0"c))
            Else
                ' For a negative offset the string already starts with "-". The substring drops
                ' that sign so the padding applies to the digits only. For example, −30 becomes
                ' "-30", then "30", then "-030".
                strTemp = OffsetToBeAdjustedAbs.ToString
                tempString = ("-" _
                            + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each date part is zero-padded to its fixed width, so the positions ToDateTime reads stay
        ' aligned. For example, month 3 is written as "03".
        utcString = [date].Year.ToString.PadLeft(4, "0"c)
        utcString = (utcString + [date].Month.ToString.PadLeft(2, "0"c))
        utcString = (utcString + [date].Day.ToString.PadLeft(2, "0"c))
        utcString = (utcString + [date].Hour.ToString.PadLeft(2, "0"c))
        utcString = (utcString + [date].Minute.ToString.PadLeft(2, "0"c))
        utcString = (utcString + [date].Second.ToString.PadLeft(2, "0"c))
        utcString = (utcString + ".")
        ' Rebuilt without the fractional second, so that subtracting its ticks from the input
        ' leaves only the part below one second.
        Dim dtTemp As Date = New Date([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' The leftover ticks × 1000 / 10000 equals ticks / 10, which is microseconds. For example,
        ' half a second is 5,000,000 ticks, giving 500000.
        Dim microsec As Long = CType(((([date].Ticks - dtTemp.Ticks) * 1000) / CType(10000, Double)), Long)
        microsecString = microsec.ToString
        If (microsecString.Length > 6) Then
            microsecString = microsecString.Substring(0, 6)
        End If
        ' Left-padding to six digits keeps small fractions in place. For example, 250 microseconds
        ' is written as "000250".
        utcString = (utcString + microsecString.PadLeft(6, "0"c))
        utcString = (utcString + tempString)
        Return utcString
    End Function
    
    ''' <summary>
    ''' Lets the designer omit InstallDate when absent, instead of showing DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Follows the same pattern for LastErrorCode, hiding the getter's 0 default when nothing was
    ''' reported.
    ''' </summary>
    Private Function ShouldSerializeLastErrorCode() As Boolean
        If (Me.IsLastErrorCodeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for MaxBlockSize.
    ''' </summary>
    Private Function ShouldSerializeMaxBlockSize() As Boolean
        If (Me.IsMaxBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for MaxMediaSize.
    ''' </summary>
    Private Function ShouldSerializeMaxMediaSize() As Boolean
        If (Me.IsMaxMediaSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Boolean branch in the converter: an absent MediaLoaded is shown as an empty string rather
    ''' than False.
    ''' </summary>
    Private Function ShouldSerializeMediaLoaded() As Boolean
        If (Me.IsMediaLoadedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for MinBlockSize.
    ''' </summary>
    Private Function ShouldSerializeMinBlockSize() As Boolean
        If (Me.IsMinBlockSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Keeps the grid from showing the getter's False default for an unreported NeedsCleaning.
    ''' </summary>
    Private Function ShouldSerializeNeedsCleaning() As Boolean
        If (Me.IsNeedsCleaningNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for NumberOfMediaSupported.
    ''' </summary>
    Private Function ShouldSerializeNumberOfMediaSupported() As Boolean
        If (Me.IsNumberOfMediaSupportedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for Partitions.
    ''' </summary>
    Private Function ShouldSerializePartitions() As Boolean
        If (Me.IsPartitionsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Keeps an unreported PowerManagementSupported from appearing as False.
    ''' </summary>
    Private Function ShouldSerializePowerManagementSupported() As Boolean
        If (Me.IsPowerManagementSupportedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' The four SCSI ShouldSerialize methods keep a genuine address of 0 visible while hiding
    ''' values that are absent.
    ''' </summary>
    Private Function ShouldSerializeSCSIBus() As Boolean
        If (Me.IsSCSIBusNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for SCSILogicalUnit.
    ''' </summary>
    Private Function ShouldSerializeSCSILogicalUnit() As Boolean
        If (Me.IsSCSILogicalUnitNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for SCSIPort.
    ''' </summary>
    Private Function ShouldSerializeSCSIPort() As Boolean
        If (Me.IsSCSIPortNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for SCSITargetId.
    ''' </summary>
    Private Function ShouldSerializeSCSITargetId() As Boolean
        If (Me.IsSCSITargetIdNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for SectorsPerTrack.
    ''' </summary>
    Private Function ShouldSerializeSectorsPerTrack() As Boolean
        If (Me.IsSectorsPerTrackNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for Signature.
    ''' </summary>
    Private Function ShouldSerializeSignature() As Boolean
        If (Me.IsSignatureNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for Size.
    ''' </summary>
    Private Function ShouldSerializeSize() As Boolean
        If (Me.IsSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Enum branch in the converter: an absent StatusInfo is shown as "NULL_ENUM_VALUE".
    ''' </summary>
    Private Function ShouldSerializeStatusInfo() As Boolean
        If (Me.IsStatusInfoNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for TotalCylinders.
    ''' </summary>
    Private Function ShouldSerializeTotalCylinders() As Boolean
        If (Me.IsTotalCylindersNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for TotalHeads.
    ''' </summary>
    Private Function ShouldSerializeTotalHeads() As Boolean
        If (Me.IsTotalHeadsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for TotalSectors.
    ''' </summary>
    Private Function ShouldSerializeTotalSectors() As Boolean
        If (Me.IsTotalSectorsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for TotalTracks.
    ''' </summary>
    Private Function ShouldSerializeTotalTracks() As Boolean
        If (Me.IsTotalTracksNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Blank-when-absent support for TracksPerCylinder.
    ''' </summary>
    Private Function ShouldSerializeTracksPerCylinder() As Boolean
        If (Me.IsTracksPerCylinderNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Writes the bound object's current property values back to WMI with Put. In embedded mode
    ''' nothing is written, so changes to an embedded object stay in memory.
    ''' </summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Same as CommitObject, but forwards PutOptions so the caller can choose the update type or a
    ''' timeout.
    ''' </summary>
    <BrowsableAttribute(true)>  _
    Public Sub CommitObject(ByVal putOptions As System.Management.PutOptions)
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put(putOptions)
        End If
    End Sub
    
    ''' <summary>
    ''' Every constructor calls this first, so flags start from the same known values. The
    ''' ManagementBaseObject constructor relies on this before it sets isEmbedded to True.
    ''' </summary>
    Private Sub Initialize()
        AutoCommitProp = true
        isEmbedded = false
    End Sub
    
    ''' <summary>
    ''' Builds a path with DeviceID as the key, inserting the caller's text as is between double
    ''' quotes. For example, "X" gives root\CimV2:Win32_DiskDrive.DeviceID="X".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
        Dim strPath As String = "root\CimV2:Win32_DiskDrive"
        strPath = (strPath + String.Concat(".DeviceID=",  _
                String.Concat("""", (keyDeviceID + """"))))
        Return strPath
    End Function
    
    ''' <summary>
    ''' Shared by every path-based constructor. It checks the class first, and only then creates and
    ''' stores the ManagementObject, so a mismatched class throws before any field is assigned.
    ''' </summary>
    Private Sub InitializeObject(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Initialize
        ' A Nothing path skips the check entirely. A non-Nothing path whose class differs from
        ' Win32_DiskDrive is fetched and examined by CheckIfProperClass.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("El nombre de clase no coincide.")
        End If
        ' A second ManagementObject is created here even when the check has already fetched one
        ' for the same path. The check's object is discarded.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' From here on every getter reads from the newly created object.
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Every enumerating overload without a scope passes Nothing, so the scope order in the
    ''' three-argument form decides where the search runs.
    ''' </summary>
    Public Shared Function GetInstances() As DiskDriveCollection
        Return GetInstances(Nothing, Nothing, Nothing)
    End Function
    
    ''' <summary>
    ''' condition is WQL WHERE text without the keyword. For example, "Partitions &gt; 1" keeps only
    ''' drives with more than one partition.
    ''' </summary>
    Public Shared Function GetInstances(ByVal condition As String) As DiskDriveCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    ''' <summary>
    ''' Limits the returned objects to the named properties. Getters for other properties then
    ''' reflect whatever the returned object holds for them.
    ''' </summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As DiskDriveCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DiskDriveCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Enumerates every instance through ManagementClass.GetInstances rather than a WQL query, so
    ''' no condition or property list can be applied.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DiskDriveCollection
        If (mgmtScope Is Nothing) Then
            ' The scope is chosen in this order: the explicit argument, then StaticScope, then a
            ' new scope on root\CimV2 on the local machine.
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_DiskDrive"
        pathObj.NamespacePath = "root\CimV2"
        ' The class object is built in the chosen scope, so instances come from whatever machine
        ' and namespace that scope points to.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' A caller's EnumerationOptions are used unchanged. EnsureLocatable is forced on only when
        ' no options were given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            ' EnsureLocatable asks WMI to include the path information on each returned object, so
            ' a later Put or Delete on a wrapper can find its instance.
            enumOptions.EnsureLocatable = true
        End If
        ' The raw collection is wrapped so that enumeration yields DiskDrive objects instead of
        ' ManagementObjects.
        Return New DiskDriveCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DiskDriveCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As DiskDriveCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Builds a WQL SelectQuery from the class name, the WHERE condition and the property list. A
    ''' Nothing condition selects all instances, and a Nothing list selects all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DiskDriveCollection
        ' Same scope order as the enumeration overload: argument, then StaticScope, then a new
        ' default scope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery composes the query text. For example, properties {"DeviceID","Size"} with
        ' condition "Partitions > 1" select only those two columns from matching drives.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_DiskDrive", condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        ' Always forced on here, since this overload takes no options from the caller.
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        ' objectSearcher.Get runs the query and returns its collection, which is then wrapped for
        ' typed enumeration.
        Return New DiskDriveCollection(objectSearcher.Get)
    End Function
    
    ''' <summary>
    ''' Makes a new, unsaved instance of the class in the chosen scope. Nothing exists in WMI until
    ''' CommitObject is called on the returned wrapper.
    ''' </summary>
    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As DiskDrive
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Unlike GetInstances there is no scope parameter, so StaticScope or a new scope on
        ' CreatedWmiNamespace is always used.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the bound-mode constructor
        ' is chosen and the class check is run on the new object.
        Return New DiskDrive(tmpMgmtClass.CreateInstance)
    End Function
    
    ''' <summary>
    ''' Calls the WMI Delete on the bound ManagementObject, removing the instance this wrapper
    ''' points at. Unlike CommitObject, it does not consult isEmbedded.
    ''' </summary>
    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Invokes the WMI method Reset with no input parameters, and returns the method's ReturnValue.
    ''' In embedded mode it returns 0 without calling WMI, so a 0 alone does not prove the call ran.
    ''' </summary>
    Public Function Reset() As UInt32
        If (isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
            ' The output object carries the method's result in a property named ReturnValue,
            ' converted here to UInt32.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' Invokes the WMI method SetPowerState. The Date is passed as a DMTF string built from the
    ''' local time zone.
    ''' </summary>
    Public Function SetPowerState(ByVal PowerState As UShort, ByVal Time As Date) As UInt32
        If (isEmbedded = false) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            ' The input parameter object is obtained from WMI so that it has the method's exact
            ' parameter names and types before the values are assigned.
            inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
            inParams("PowerState") = PowerState
            ' ToDmtfDateTime writes the local UTC offset into the string, so the moment is
            ' unambiguous to WMI.
            inParams("Time") = ToDmtfDateTime(Time)
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function
    
    ''' <summary>
    ''' Wraps a ManagementObjectCollection so that callers iterating or copying it receive DiskDrive
    ''' objects. Every wrapper it creates goes through the bound-mode constructor and its class
    ''' check.
    ''' </summary>
    Public Class DiskDriveCollection
        Implements System.Collections.ICollection
        
        Private privColObj As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            privColObj = objCollection
        End Sub
        
        Public Overridable ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Delegated to the inner collection, so the count is whatever the query produced.
                Return privColObj.Count
            End Get
        End Property
        
        Public Overridable ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                ' Reports the inner collection's setting.
                Return privColObj.IsSynchronized
            End Get
        End Property
        
        Public Overridable ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than the inner collection's SyncRoot. Locking on it
                ' does not coordinate with code that locks the inner collection directly.
                Return Me
            End Get
        End Property
        
        ''' <summary>
        ''' Copies the raw ManagementObjects first, then replaces the slots of the array with
        ''' DiskDrive wrappers. The array must therefore accept DiskDrive values; an Object() array
        ''' does, but a ManagementObject() array would fail on SetValue.
        ''' </summary>
        Public Overridable Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            privColObj.CopyTo(array, index)
            Dim nCtr As Integer
            nCtr = 0
            Do While (nCtr < array.Length)
                ' Each slot is read back as a ManagementObject and rewrapped, which runs the class
                ' check once per element.
                array.SetValue(New DiskDrive(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
                nCtr = (nCtr + 1)
            Loop
        End Sub
        
        ''' <summary>
        ''' Each call starts a fresh enumeration of the inner collection, wrapped so that Current
        ''' yields DiskDrive objects.
        ''' </summary>
        Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New DiskDriveEnumerator(privColObj.GetEnumerator)
        End Function
        
        ''' <summary>
        ''' Adapts the inner collection's enumerator. Position and reset are delegated to it; only
        ''' Current is translated.
        ''' </summary>
        Public Class DiskDriveEnumerator
            Implements System.Collections.IEnumerator
            
            Private privObjEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                privObjEnum = objEnum
            End Sub
            
            Public Overridable ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new DiskDrive is built on every read of Current. Two reads at the same
                    ' position give distinct wrappers around the same ManagementObject, and each
                    ' read repeats the class check.
                    Return New DiskDrive(CType(privObjEnum.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Overridable Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing is delegated to the inner enumerator.
                Return privObjEnum.MoveNext
            End Function
            
            Public Overridable Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Delegated to the inner enumerator.
                privObjEnum.Reset
            End Sub
        End Class
    End Class
    
    ''' <summary>
    ''' Applied through TypeConverterAttribute on the typed properties. TypeDescriptor calls the
    ''' Type constructor with each property's type, so one converter class serves enum, Boolean and
    ''' numeric properties. Every member passes through to that type's default converter, except
    ''' ConvertTo, which blanks out absent values.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Private baseType As System.Type
        
        Public Sub New(ByVal inBaseType As System.Type)
            MyBase.New
            ' The default converter for the property's own type does the real work. This class
            ' only intercepts display conversion.
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(inBaseType)
            baseType = inBaseType
        End Sub
        
        ''' <summary>
        ''' Every capability query and conversion from another type is forwarded unchanged, so
        ''' editing behaves exactly as it would for the underlying type.
        ''' </summary>
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' Enum-typed properties: a value already of the target type is returned untouched. An
            ' absent value whose ShouldSerialize method returns False is shown as the text
            ' "NULL_ENUM_VALUE".
            If (baseType.BaseType Is GetType(System.Enum)) Then
                If (value.GetType Is destinationType) Then
                    Return value
                End If
                ' Requires both a Nothing value and a context whose PropertyDescriptor reports no
                ' serializable value. The second part is answered by the matching ShouldSerializeX
                ' method.
                If ((value Is Nothing)  _
                            AndAlso ((Not (context) Is Nothing)  _
                            AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false))) Then
                    Return "NULL_ENUM_VALUE"
                End If
                Return baseConverter.ConvertTo(context, culture, value, destinationType)
            End If
            ' Boolean properties show an empty string instead of False when the value is absent,
            ' so a missing flag does not look like a stored False.
            If ((baseType Is GetType(Boolean))  _
                        AndAlso (baseType.BaseType Is GetType(System.ValueType))) Then
                If ((value Is Nothing)  _
                            AndAlso ((Not (context) Is Nothing)  _
                            AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false))) Then
                    Return ""
                End If
                Return baseConverter.ConvertTo(context, culture, value, destinationType)
            End If
            ' All other types, such as numbers and strings, show an empty string whenever
            ' ShouldSerializeValue is False, even though the getter itself returned a default like
            ' 0.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            ' Reached when no context is given, or when the value should be serialized. The type's
            ' default converter formats it.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties (names starting with two underscores) of the wrapped
    ''' object. ExpandableObjectConverter lets a property grid expand them beneath SystemProperties.
    ''' </summary>
    <TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' Holds the same object the parent DiskDrive reads from. Each getter below reads live from
        ''' it, so the values follow any change to that object.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Reads __GENUS, which WMI uses to mark an object as a class or an instance.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' Brackets let the VB keyword Class be used as a property name. The value is the
                ' same __CLASS that ManagementClassName reads.
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                ' The immediate parent class name as WMI reports it.
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                ' The top-most class of the object's inheritance chain.
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' The relative path, which for an instance includes its key values, such as
                ' DeviceID here.
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' The number of non-system properties WMI reports for the object.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor list that CheckIfProperClass walks when deciding whether a subclass
                ' is acceptable.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                ' The machine name the object came from, which may differ from the local machine
                ' when a remote scope was used.
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                ' The namespace the object actually came from, unlike OriginatingNamespace, which
                ' is a fixed literal.
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full path, including server and namespace. It is a plain string here, unlike
                ' DiskDrive.Path, which returns a ManagementPath.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    '''<summary>Miembros disponibles con la enumeración AvailabilityValues</summary>
    Public Enum AvailabilityValues
        
        '''<summary>Valor del miembro: Otros (1). </summary>
        Otros = 1
        
        '''<summary>Valor del miembro: Desconocido (2). </summary>
        Desconocido = 2
        
        '''<summary>Valor del miembro: Funcionar_Energía_completa (3). </summary>
        Funcionar_Energía_completa = 3
        
        '''<summary>Valor del miembro: Advertencia (4). </summary>
        Advertencia = 4
        
        '''<summary>Valor del miembro: En_prueba (5). </summary>
        En_prueba = 5
        
        '''<summary>Valor del miembro: No_aplicable (6). </summary>
        No_aplicable = 6
        
        '''<summary>Valor del miembro: Apagado (7). </summary>
        Apagado = 7
        
        '''<summary>Valor del miembro: Sin_conexión_a_la_red (8). </summary>
        Sin_conexión_a_la_red = 8
        
        '''<summary>Valor del miembro: Inactivo (9). </summary>
        Inactivo = 9
        
        '''<summary>Valor del miembro: Disminución_de_nivel (10). </summary>
        Disminución_de_nivel = 10
        
        '''<summary>Valor del miembro: No_instalado (11). </summary>
        No_instalado = 11
        
        '''<summary>Valor del miembro: Error_de_instalación (12). </summary>
        Error_de_instalación = 12
        
        '''<summary>Valor del miembro: Ahorro_de_energía_desconocido (13). </summary>
        Ahorro_de_energía_desconocido = 13
        
        '''<summary>Valor del miembro: Ahorro_de_energía_modo_de_bajo_consumo (14). </summary>
        Ahorro_de_energía_modo_de_bajo_consumo = 14
        
        '''<summary>Valor del miembro: Ahorro_de_energía_suspensión (15). </summary>
        Ahorro_de_energía_suspensión = 15
        
        '''<summary>Valor del miembro: Ciclo_de_energía (16). </summary>
        Ciclo_de_energía = 16
        
        '''<summary>Valor del miembro: Ahorro_de_energía_advertencia (17). </summary>
        Ahorro_de_energía_advertencia = 17
        
        '''<summary>Valor del miembro: Pausado (18). </summary>
        Pausado = 18
        
        '''<summary>Valor del miembro: No_está_listo (19). </summary>
        No_está_listo = 19
        
        '''<summary>Valor del miembro: No_configurado (20). </summary>
        No_configurado = 20
        
        '''<summary>Valor del miembro: Quiesced (21). </summary>
        Quiesced = 21
        
        '''<summary>Valor del miembro: NULL_ENUM_VALUE (0). </summary>
        NULL_ENUM_VALUE = 0
    End Enum
    
    '''<summary>Miembros disponibles con la enumeración CapabilitiesValues</summary>
    Public Enum CapabilitiesValues
        
        '''<summary>Valor del miembro: Desconocido (0). </summary>
        Desconocido = 0
        
        '''<summary>Valor del miembro: Otros (1). </summary>
        Otros = 1
        
        '''<summary>Valor del miembro: Acceso_secuencial (2). </summary>
        Acceso_secuencial = 2
        
        '''<summary>Valor del miembro: Acceso_aleatorio (3). </summary>
        Acceso_aleatorio = 3
        
        '''<summary>Valor del miembro: Permite_escritura (4). </summary>
        Permite_escritura = 4
        
        '''<summary>Valor del miembro: Cifrado (5). </summary>
        Cifrado = 5
        
        '''<summary>Valor del miembro: Compresión (6). </summary>
        Compresión = 6
        
        '''<summary>Valor del miembro: Acepta_medios_extraíbles (7). </summary>
        Acepta_medios_extraíbles = 7
        
        '''<summary>Valor del miembro: Limpieza_manual (8). </summary>
        Limpieza_manual = 8
        
        '''<summary>Valor del miembro: Limpieza_automática (9). </summary>
        Limpieza_automática = 9
        
        '''<summary>Valor del miembro: Notificación_de_SMART (10). </summary>
        Notificación_de_SMART = 10
        
        '''<summary>Valor del miembro: Acepta_medios_de_doble_cara (11). </summary>
        Acepta_medios_de_doble_cara = 11
        
        '''<summary>Valor del miembro: No_se_requiere_expulsión_previa_al_desmontaje (12). </summary>
        No_se_requiere_expulsión_previa_al_desmontaje = 12
        
        '''<summary>Valor del miembro: NULL_ENUM_VALUE (13). </summary>
        NULL_ENUM_VALUE = 13
    End Enum
    
    '''<summary>Miembros disponibles con la enumeración ConfigManagerErrorCodeValues</summary>
    Public Enum ConfigManagerErrorCodeValues
        
        '''<summary>Valor del miembro: Este_dispositivo_funciona_correctamente_ (0). </summary>
        Este_dispositivo_funciona_correctamente_ = 0
        
        '''<summary>Valor del miembro: El_dispositivo_no_está_configurado_correctamente_ (1). </summary>
        El_dispositivo_no_está_configurado_correctamente_ = 1
        
        '''<summary>Valor del miembro: Windows_no_puede_cargar_el_controlador_para_este_dispositivo_ (2). </summary>
        Windows_no_puede_cargar_el_controlador_para_este_dispositivo_ = 2
        
        '''<summary>Valor del miembro: El_controlador_de_este_dispositivo_podría_estar_dañado_o_es_posible_que_su_sistema_tenga_poca_memoria_u_otros_recursos_ (3). </summary>
        El_controlador_de_este_dispositivo_podría_estar_dañado_o_es_posible_que_su_sistema_tenga_poca_memoria_u_otros_recursos_ = 3
        
        '''<summary>Valor del miembro: Este_dispositivo_no_funciona_correctamente_Podría_estar_dañado_uno_de_sus_controladores_o_el_Registro_ (4). </summary>
        Este_dispositivo_no_funciona_correctamente_Podría_estar_dañado_uno_de_sus_controladores_o_el_Registro_ = 4
        
        '''<summary>Valor del miembro: El_controlador_de_este_dispositivo_necesita_un_recurso_que_Windows_no_puede_administrar_ (5). </summary>
        El_controlador_de_este_dispositivo_necesita_un_recurso_que_Windows_no_puede_administrar_ = 5
        
        '''<summary>Valor del miembro: La_configuración_de_inicio_de_este_dispositivo_está_en_conflicto_con_otros_dispositivos_ (6). </summary>
        La_configuración_de_inicio_de_este_dispositivo_está_en_conflicto_con_otros_dispositivos_ = 6
        
        '''<summary>Valor del miembro: No_se_puede_filtrar_ (7). </summary>
        No_se_puede_filtrar_ = 7
        
        '''<summary>Valor del miembro: Falta_el_controlador_del_dispositivo_ (8). </summary>
        Falta_el_controlador_del_dispositivo_ = 8
        
        '''<summary>Valor del miembro: Este_dispositivo_no_funciona_correctamente_porque_el_firmware_de_control_reporta_incorrectamente_los_recursos_del_dispositivo_ (9). </summary>
        Este_dispositivo_no_funciona_correctamente_porque_el_firmware_de_control_reporta_incorrectamente_los_recursos_del_dispositivo_ = 9
        
        '''<summary>Valor del miembro: No_puede_iniciar_este_dispositivo_ (10). </summary>
        No_puede_iniciar_este_dispositivo_ = 10
        
        '''<summary>Valor del miembro: Error_de_este_dispositivo_ (11). </summary>
        Error_de_este_dispositivo_ = 11
        
        '''<summary>Valor del miembro: Este_dispositivo_no_encuentra_suficientes_recursos_libres_que_pueda_usar_ (12). </summary>
        Este_dispositivo_no_encuentra_suficientes_recursos_libres_que_pueda_usar_ = 12
        
        '''<summary>Valor del miembro: Windows_no_puede_comprobar_los_recursos_de_este_dispositivo_ (13). </summary>
        Windows_no_puede_comprobar_los_recursos_de_este_dispositivo_ = 13
        
        '''<summary>Valor del miembro: El_dispositivo_no_puede_funcionar_correctamente_hasta_que_reinicie_su_equipo_ (14). </summary>
        El_dispositivo_no_puede_funcionar_correctamente_hasta_que_reinicie_su_equipo_ = 14
        
        '''<summary>Valor del miembro: Este_dispositivo_no_funciona_correctamente_porque_quizá_existe_un_problema_de_reenumeración_ (15). </summary>
        Este_dispositivo_no_funciona_correctamente_porque_quizá_existe_un_problema_de_reenumeración_ = 15
        
        '''<summary>Valor del miembro: Windows_no_puede_identificar_todos_los_recursos_que_usa_este_dispositivo_ (16). </summary>
        Windows_no_puede_identificar_todos_los_recursos_que_usa_este_dispositivo_ = 16
        
        '''<summary>Valor del miembro: Este_dispositivo_está_solicitando_un_tipo_de_recurso_desconocido_ (17). </summary>
        Este_dispositivo_está_solicitando_un_tipo_de_recurso_desconocido_ = 17
        
        '''<summary>Valor del miembro: Reinstalar_los_controladores_de_este_dispositivo_ (18). </summary>
        Reinstalar_los_controladores_de_este_dispositivo_ = 18
        
        '''<summary>Valor del miembro: Error_al_usar_el_cargador_VxD_ (19). </summary>
        Error_al_usar_el_cargador_VxD_ = 19
        
        '''<summary>Valor del miembro: Su_Registro_podría_estar_dañado_ (20). </summary>
        Su_Registro_podría_estar_dañado_ = 20
        
        '''<summary>Valor del miembro: Error_del_sistema_pruebe_a_cambiar_el_controlador_de_este_dispositivo_Si_eso_no_funciona_consulte_la_documentación_del_hardware_Windows_quitará_este_dispositivo_ (21). </summary>
        Error_del_sistema_pruebe_a_cambiar_el_controlador_de_este_dispositivo_Si_eso_no_funciona_consulte_la_documentación_del_hardware_Windows_quitará_este_dispositivo_ = 21
        
        '''<summary>Valor del miembro: Este_dispositivo_está_desactivado_ (22). </summary>
        Este_dispositivo_está_desactivado_ = 22
        
        '''<summary>Valor del miembro: Error_del_sistema_pruebe_a_cambiar_el_controlador_de_este_dispositivo_Si_eso_no_funciona_consulte_la_documentación_del_hardware_ (23). </summary>
        Error_del_sistema_pruebe_a_cambiar_el_controlador_de_este_dispositivo_Si_eso_no_funciona_consulte_la_documentación_del_hardware_ = 23
        
        '''<summary>Valor del miembro: Este_dispositivo_no_está_presente_no_funciona_correctamente_o_no_tiene_todos_sus_controladores_instalados_ (24). </summary>
        Este_dispositivo_no_está_presente_no_funciona_correctamente_o_no_tiene_todos_sus_controladores_instalados_ = 24
        
        '''<summary>Valor del miembro: Windows_sigue_configurando_este_dispositivo_ (25). </summary>
        Windows_sigue_configurando_este_dispositivo_ = 25
        
        '''<summary>Valor del miembro: Windows_sigue_configurando_este_dispositivo_0 (26). </summary>
        Windows_sigue_configurando_este_dispositivo_0 = 26
        
        '''<summary>Valor del miembro: Este_dispositivo_no_tiene_una_configuración_de_registro_válida_ (27). </summary>
        Este_dispositivo_no_tiene_una_configuración_de_registro_válida_ = 27
        
        '''<summary>Valor del miembro: Los_controladores_de_este_dispositivo_no_están_instalados_ (28). </summary>
        Los_controladores_de_este_dispositivo_no_están_instalados_ = 28
        
        '''<summary>Valor del miembro: Este_dispositivo_está_deshabilitado_porque_su_firmware_no_le_proporcionó_los_recursos_requeridos_ (29). </summary>
        Este_dispositivo_está_deshabilitado_porque_su_firmware_no_le_proporcionó_los_recursos_requeridos_ = 29
        
        '''<summary>Valor del miembro: Este_dispositivo_utiliza_un_recurso_de_petición_de_interrupción_IRQ_que_usa_otro_dispositivo_ (30). </summary>
        Este_dispositivo_utiliza_un_recurso_de_petición_de_interrupción_IRQ_que_usa_otro_dispositivo_ = 30
        
        '''<summary>Valor del miembro: Este_dispositivo_no_funciona_correctamente_porque_Windows_no_puede_cargar_los_controladores_requeridos_para_este_dispositivo_ (31). </summary>
        Este_dispositivo_no_funciona_correctamente_porque_Windows_no_puede_cargar_los_controladores_requeridos_para_este_dispositivo_ = 31
        
        '''<summary>Valor del miembro: NULL_ENUM_VALUE (32). </summary>
        NULL_ENUM_VALUE = 32
    End Enum
    
    '''<summary>Miembros disponibles con la enumeración PowerManagementCapabilitiesValues</summary>
    Public Enum PowerManagementCapabilitiesValues
        
        '''<summary>Valor del miembro: Desconocido (0). </summary>
        Desconocido = 0
        
        '''<summary>Valor del miembro: Incompatible (1). </summary>
        Incompatible = 1
        
        '''<summary>Valor del miembro: Deshabilitado (2). </summary>
        Deshabilitado = 2
        
        '''<summary>Valor del miembro: Habilitado (3). </summary>
        Habilitado = 3
        
        '''<summary>Valor del miembro: Modos_de_ahorro_de_energía_establecidos_automáticamente (4). </summary>
        Modos_de_ahorro_de_energía_establecidos_automáticamente = 4
        
        '''<summary>Valor del miembro: Estado_de_energía_configurable (5). </summary>
        Estado_de_energía_configurable = 5
        
        '''<summary>Valor del miembro: Ciclo_de_energía_permitido (6). </summary>
        Ciclo_de_energía_permitido = 6
        
        '''<summary>Valor del miembro: Se_admite_el_encendido_por_tiempo (7). </summary>
        Se_admite_el_encendido_por_tiempo = 7
        
        '''<summary>Valor del miembro: NULL_ENUM_VALUE (8). </summary>
        NULL_ENUM_VALUE = 8
    End Enum
    
    '''<summary>Miembros disponibles con la enumeración StatusInfoValues</summary>
    Public Enum StatusInfoValues
        
        '''<summary>Valor del miembro: Otros (1). </summary>
        Otros = 1
        
        '''<summary>Valor del miembro: Desconocido (2). </summary>
        Desconocido = 2
        
        '''<summary>Valor del miembro: Habilitado (3). </summary>
        Habilitado = 3
        
        '''<summary>Valor del miembro: Deshabilitado (4). </summary>
        Deshabilitado = 4
        
        '''<summary>Valor del miembro: No_aplicable (5). </summary>
        No_aplicable = 5
        
        '''<summary>Valor del miembro: NULL_ENUM_VALUE (0). </summary>
        NULL_ENUM_VALUE = 0
    End Enum
End Class
End Namespace
