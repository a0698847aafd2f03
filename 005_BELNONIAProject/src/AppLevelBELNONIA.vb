' Supplies application-wide infrastructure: a units service that raises a change event and picks
' numeric format strings per unit, a process-wide service registry, a base type descriptor, an
' inert reporting service, and helpers for reading description attributes and pairing values with
' display text. ApplicationServices is created once through GetInstance, which first fills its
' table from the "Services" configuration section. After that, GetService calls that miss fall
' back to scanning this assembly and cache what they create. EnumFilter constructors resolve their
' view controller through that registry, so building any filter brings the registry up first.
Imports SellaVia
Imports SellaVia.Common
Imports SellaVia.Measurement
Imports SellaVia.TestWriter.Contracts
Imports BELNONIA.Interfaces

#Region "Application Measure Unit"
''' <summary>
''' Holds the current linear, line-load and point-load display units, starting at Linear.cm,
''' Lineload.kN_m and Pointload.kN, and tells listeners through MeasureUnitChanged whenever any of
''' them is replaced.
''' </summary>
Public Class AppMeasureUnit
    Implements IMeasureUnitService

    Public Event MeasureUnitChanged(sender As Object, e As EventArgs) Implements IMeasureUnitService.MeasureUnitChanged

#Region "Properties"
    Public ReadOnly Property Name As String Implements IMeasureUnit.Name
        Get
            ' Returns the runtime type name, so a derived class reports its own name rather than
            ' AppMeasureUnit.
            Return Me.GetType().Name
        End Get
    End Property

    Dim m_MainLinearUnit As MeasurementUnit(Of Measurement.Linear) = Linear.cm
    Public Property MainLinearUnit As MeasurementUnit(Of Linear)
        Get
            Return m_MainLinearUnit
        End Get
        Set(value As MeasurementUnit(Of Linear))
            ' The comparison is by reference, so assigning the same unit instance again raises no
            ' event, while a different instance with equal content still does; the other two unit
            ' setters follow the same rule.
            If (m_MainLinearUnit IsNot value) Then
                m_MainLinearUnit = value
                OnMeasureUnitChanged()
            End If
        End Set
    End Property

    Dim mLineloadUnit As MeasurementUnit(Of Lineload) = Lineload.kN_m
    Public Property LineloadUnit() As MeasurementUnit(Of Lineload)
        Get
            Return mLineloadUnit
        End Get
        Set(value As MeasurementUnit(Of Lineload))
            If (mLineloadUnit IsNot value) Then
                mLineloadUnit = value
                OnMeasureUnitChanged()
            End If
        End Set
    End Property

    Dim mPointloadUnit As MeasurementUnit(Of Pointload) = Pointload.kN
    Public Property PointloadUnit() As MeasurementUnit(Of Measurement.Pointload)
        Get
            Return mPointloadUnit
        End Get
        Set(value As MeasurementUnit(Of Measurement.Pointload))
            If (mPointloadUnit IsNot value) Then
                mPointloadUnit = value
                OnMeasureUnitChanged()
            End If
        End Set
    End Property


#End Region

#Region "methods"
    ''' <summary>
    ''' Every unit setter funnels through here with empty event data, so listeners must read the
    ''' properties themselves to learn which unit changed and to what.
    ''' </summary>
    Protected Sub OnMeasureUnitChanged()
        RaiseEvent MeasureUnitChanged(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "IMeasureUnitService"
    ''' <summary>
    ''' Default property, so callers can index the service with a unit to get a .NET numeric format
    ''' string for it. Linear units are matched by Name, so any Linear unit whose name equals one of
    ''' the three known names gets that pattern even if it is a different instance.
    ''' </summary>
    Default Public ReadOnly Property Format(ByVal unit As MeasurementUnit) As String Implements IMeasureUnitService.Format
        Get
            If TypeOf unit Is MeasurementUnit(Of Linear) Then
                Select Case DirectCast(unit, MeasurementUnit(Of Linear)).Name
                    ' Example: 2 formats with "0.0##" as "2.0", keeping at least one decimal, and
                    ' 1.23456 formats as "1.235".
                    Case Linear.m.Name
                        Return "0.0##"
                    Case Linear.cm.Name
                        Return "0.###"
                    Case Linear.mm.Name
                        Return "0.#"
                    ' Any other linear unit uses standard N2, which gives fixed two decimals with
                    ' group separators, such as 1,234.50 in a culture that groups with commas.
                    Case Else
                        Return "N2"
                End Select
            Else
                ' Line-load, point-load and every other non-linear unit share up to three optional
                ' decimals, so 12.3456 shows as 12.346 and 5 shows as 5.
                Return "0.###"
            End If
        End Get
    End Property

#End Region
End Class
#End Region

#Region "Services"
''' <summary>
''' Process-wide registry mapping a key Type to one IService instance; every add path checks for the
''' key first, so each key holds at most one service.
''' </summary>
Public Class ApplicationServices
    Implements IApplicationServices

#Region "Singleton Pattern"
    ''' <summary>
    ''' Protected so that instances come through GetInstance; the table is created here, before
    ''' LoadAssemblyServices runs and writes into it.
    ''' </summary>
    Protected Sub New()
        mServices = New Hashtable
    End Sub

    Private Shared locApplicationServices As ApplicationServices
    ''' <summary>
    ''' Guards creation so that concurrent first callers build and load only one instance; the Mutex
    ''' is unnamed, so it coordinates only threads of this process.
    ''' </summary>
    Private Shared locMutex As New Threading.Mutex()

    Public Shared Function GetInstance() As ApplicationServices
        locMutex.WaitOne()
        Try
            If locApplicationServices Is Nothing Then
                locApplicationServices = New ApplicationServices()
                ' Loading runs inside the lock, so other callers wait until the configured
                ' services are registered before they receive the instance.
                locApplicationServices.LoadAssemblyServices()
            End If
        Finally
            locMutex.ReleaseMutex()
        End Try
        ' Once the field is set it is never replaced, so reading it after the release yields the
        ' same instance for every caller.
        Return locApplicationServices
    End Function
#End Region

#Region "Services"
    ''' <summary>
    ''' Keyed by the Type used at registration; GetService and RemoveService must pass that same
    ''' Type to reach an entry.
    ''' </summary>
    Private mServices As Hashtable

    ''' <summary>
    ''' Returns the cached service for serviceType. On a miss it creates one from this assembly and
    ''' caches it. It returns Nothing when no type qualifies, and because a miss caches nothing, the
    ''' scan repeats on the next call.
    ''' </summary>
    Public Function GetService(serviceType As Type) As IService Implements IApplicationServices.GetService
        Dim rtnService As IService = Nothing
        If mServices.ContainsKey(serviceType) = False Then
            'create the service from the assembly
            Dim types() As Type = GetType(ApplicationServices).Assembly.GetTypes()
            Dim mType As Type
            For Each mType In types
                ' Matching uses only the simple interface name, so the first type in GetTypes
                ' order with an interface of that name wins. The chosen type needs a public
                ' parameterless constructor for Activator.CreateInstance.
                If mType.GetInterface(serviceType.Name) IsNot Nothing Then
                    Dim service As IService = CType(Activator.CreateInstance(mType), IService)
                    mServices.Add(serviceType, service)
                    rtnService = service
                    Exit For
                End If
            Next
        Else
            rtnService = CType(mServices(serviceType), IService)
        End If
        Return rtnService
    End Function

    Public Sub AddService(serviceType As Type) Implements IApplicationServices.AddService
        If mServices.ContainsKey(serviceType) = False Then
            ' Instantiates serviceType through its parameterless constructor and keys it by that
            ' concrete type, so GetService finds it only when given the same type; an existing key
            ' is left untouched.
            Dim service As IService = CType(Activator.CreateInstance(serviceType), IService)
            mServices.Add(serviceType, service)
        End If
    End Sub

    Public Sub AddService(service As IService) Implements IApplicationServices.AddService
        ' get interface of the object
        Dim serviceType As Type = service.GetType.GetInterfaces()(0)

        ' An existing registration wins, and the new instance is dropped without notice.
        If Not mServices.ContainsKey(serviceType) Then
            mServices.Add(serviceType, service)
        End If
    End Sub

    Public Sub RemoveService(serviceType As Type) Implements IApplicationServices.RemoveService
        If mServices.ContainsKey(serviceType) Then
            ' After removal, a GetService call for the same type rebuilds the service by scanning
            ' the assembly, so removal also resets a cached instance.
            mServices.Remove(serviceType)
        End If
    End Sub
#End Region

#Region "private methods"
    ''' <summary>
    ''' Loads references to the IService components identified in the config file. It takes care of ServiceReference.keyTypename property, indicating under
    ''' which interface the Service needs to be recorded.
    ''' </summary>
    Private Sub LoadAssemblyServices()
        ' An exception from any entry ends the loop, so later entries are not loaded while earlier
        ' ones stay registered.
        Try

            ' The Services section handler must yield a List(Of ServiceReference); a missing
            ' section gives Nothing and nothing is loaded.
            Dim Services As List(Of ServiceReference) = CType(Configuration.ConfigurationManager.GetSection("Services"), List(Of ServiceReference))
            If Services Is Nothing Then Exit Sub

            For icnt As Integer = 0 To Services.Count - 1
                ' Each entry names an assembly and a factory type; the factory is created through
                ' the returned handle, unwrapped and asked for its service.
                Dim sf As IServiceFactory = CType(Activator.CreateInstance(Services(icnt).assemblyName, Services(icnt).implementationTypename).Unwrap(), IServiceFactory)
                Dim svc As IService = sf.CreateService()

                ' keyTypename selects which implemented interface becomes the key. A service
                ' lacking that interface is skipped, and when two entries share a key the earlier
                ' one stays.
                Dim keyType As Type = svc.GetType.GetInterface(Services(icnt).keyTypename)
                If Me.mServices IsNot Nothing AndAlso keyType IsNot Nothing Then
                    If Not Me.mServices.ContainsKey(keyType) Then Me.mServices.Add(svc.GetType.GetInterface(Services(icnt).keyTypename), svc)
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class

''' <summary>
''' Base for objects that describe themselves to property grids. Each member defers to
''' TypeDescriptor with noCustomTypeDesc set to True, which reads this object's own metadata without
''' calling back into these methods. The property list is left for derived classes to supply.
''' </summary>
<Serializable()>
Public Class CustomTypeDescriptor
    Implements System.ComponentModel.ICustomTypeDescriptor

    Public Function GetAttributes() As System.ComponentModel.AttributeCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
        Return System.ComponentModel.TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
        Return System.ComponentModel.TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
        Return System.ComponentModel.TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As System.ComponentModel.TypeConverter Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
        Return System.ComponentModel.TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
        Return System.ComponentModel.TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
        Return System.ComponentModel.TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
        Return System.ComponentModel.TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return System.ComponentModel.TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes() As Attribute) As System.ComponentModel.EventDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
        Return System.ComponentModel.TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        ' Routes the parameterless call through the overridable overload with a null filter, so a
        ' derived class overrides one method to serve both.
        Return GetProperties(CType(Nothing, Attribute()))
    End Function

    Public Function GetPropertyOwner(pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
        ' Every property descriptor is reported as owned by this object, so values are read from
        ' and written to this instance.
        Return Me
    End Function

    Public Overridable Function GetProperties(attributes() As Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
        ' Starts empty: a derived class that does not override this shows no properties at all.
        Return New System.ComponentModel.PropertyDescriptorCollection(CType(Nothing, System.ComponentModel.PropertyDescriptor()))
    End Function
End Class

''' <summary>
''' Completely implement the Debug Reporting Service. 
''' </summary>
''' <remarks></remarks>
Friend Class DebugReportingService
    Implements IReportingService

    ''' <summary>
    ''' WriteReport is never raised by this class; every write, clear and refresh below does
    ''' nothing, and GetReport returns an empty string.
    ''' </summary>
    Public Event WriteReport(sender As Object, e As EventArgs) Implements IReportingService.WriteReport


    Public ReadOnly Property Name As String Implements IApplicationService.Name
        Get
            Return Me.GetType().Name
        End Get
    End Property

    Public Sub Clear() Implements IReportingService.Clear

    End Sub

    Public Function GetReport() As String Implements IReportingService.GetReport
        Return String.Empty
    End Function

    Public Sub Write(text As String) Implements IReportingService.Write

    End Sub

    Public Sub WriteLine(text As String) Implements IReportingService.WriteLine

    End Sub

    Public Sub Refresh() Implements IReportingService.Refresh

    End Sub

    Public Sub WriteLine() Implements IReportingService.WriteLine

    End Sub
End Class
#End Region

#Region "Report Function (Not complete)"
Public Class Filter

End Class

''' <summary>
''' Base for filters offering a list of values of T, with a default kept in _defaultValue for
''' derived classes to set.
''' </summary>
Public MustInherit Class EnumFilter(Of T)

#Region "Singleton Pattern"

    Public ReadOnly Property DefaultValue As T
        Get
            Return _defaultValue
        End Get
    End Property

    Protected Sub New()
        ' Constructing any derived filter calls ApplicationServices.GetInstance, so the registry
        ' is built and configured first; _ViewController is Nothing if no IViewController service
        ' is found.
        _ViewController = CType(ApplicationServices.GetInstance().GetService(GetType(IViewController)), IViewController)
        _List = New List(Of T)
    End Sub

    ''' <summary>
    ''' Shared fields of a generic class are separate for each constructed type, so each
    ''' EnumFilter(Of T) has its own instance slot and mutex.
    ''' </summary>
    Protected Shared locEnumFilter As EnumFilter(Of T)
    Protected Shared locMutex As New Threading.Mutex()

#End Region

    ''' <summary>
    ''' Derived classes supply the values; _List starts empty from the constructor for them to fill.
    ''' </summary>
    Public MustOverride Function GetList() As List(Of T)

#Region "Fields"
    Protected _defaultValue As T
    Protected _List As List(Of T)
    Protected _ViewController As IViewController

#End Region
End Class

#End Region

#Region "Attribute"
''' <summary>
''' Attribute that provides a description of a property when it is used in a FlexPropertyGrid
''' object. This attribute is applied to CustomTypeDescriptors, which are
''' frequently registered with the PropertyTypeRegistry.
''' </summary>
''' <remarks></remarks>
Friend Class DescriptionAttribute
    Inherits Attribute

#Region "Fields"
    ''' <summary>
    ''' Set only by the constructor, so the text is fixed once the attribute is applied.
    ''' </summary>
    Private _Text As String
#End Region

#Region "Properties"
    ''' <summary>
    ''' Gets or sets the attribute's text.
    ''' </summary>
    ''' <value>The text to associate with the attribute. The default is an
    ''' empty string ("").</value>
    ''' <remarks></remarks>
    Public ReadOnly Property Text As String
        Get
            Return _Text
        End Get
    End Property
#End Region

#Region "constructor"
    Public Sub New(text As String)
        _Text = text
    End Sub
#End Region
End Class

''' <summary>
''' Helper function to return description in string
''' </summary>
''' <remarks></remarks>
Public Class BELNONIAHelpFunction
    ''' <summary>
    ''' Get the Description Attribute from Enum value
    ''' </summary>
    ''' <param name="en">enumeration</param>
    ''' <returns>String or Enum.Tostring</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDescription(en As [Enum]) As String
        Dim type As Type = en.[GetType]()
        ' Looks up the member by the value's name. A value with no single member, such as an
        ' undefined number or a combined flags value named like "A, B", matches nothing, and the
        ' method falls back to ToString.
        Dim memInfo() As Reflection.MemberInfo = type.GetMember(en.ToString())
        If memInfo IsNot Nothing AndAlso memInfo.Length > 0 Then
            ' Only attributes declared directly on the enum field count; with several, the first
            ' returned is used.
            Dim attrs() As Object = memInfo(0).GetCustomAttributes(GetType(DescriptionAttribute), False)
            If attrs IsNot Nothing AndAlso attrs.Length > 0 Then
                Return CType(attrs(0), DescriptionAttribute).Text
            End If
        End If
        Return en.ToString()
    End Function

    ''' <summary>
    ''' Get the description attribute text from object
    ''' </summary>
    ''' <param name="o">object</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDescription(o As Object) As String
        ' Reads the attribute from the object's class, not from a property, and returns Nothing
        ' when it is absent, unlike the enum overload, which falls back to the name; a null o
        ' throws on GetType.
        Dim attrs() As Object = o.GetType.GetCustomAttributes(GetType(DescriptionAttribute), False)
        If attrs IsNot Nothing AndAlso attrs.Length > 0 Then
            Return CType(attrs(0), DescriptionAttribute).Text
        End If
        Return Nothing
    End Function

End Class

''' <summary>
''' Class that contains object and it's Text
''' </summary>
''' <remarks></remarks>
Public Class ListItem

    Private _Text As String

    Public Property Text As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
        End Set

    End Property

    Private _Value As Object

    Public Property Value As Object
        Get
            Return _Value
        End Get
        Set(value As Object)
            _Value = value
        End Set

    End Property

    ''' <summary>
    ''' List controls display an item through ToString, so Text is what the user sees while Value
    ''' carries the object; a null Text returns Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _Text
    End Function

End Class



#End Region
