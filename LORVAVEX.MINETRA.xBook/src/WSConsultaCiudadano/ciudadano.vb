Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace WSConsultaCiudadano
    
    ''' <summary>
    ''' XmlType places this type in the registry's XML namespace. The serializer matches incoming
    ''' data against that namespace together with the element names and order given on each
    ''' property. DebuggerStepThrough makes Step Into pass over these accessors, so to see a value
    ''' change, break in the caller or in a PropertyChanged handler. GeneratedCode marks the file as
    ''' tool output: regenerating the proxy from the service description replaces this file, along
    ''' with any edits made in it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.registrocivil.gob.ec")>  _
    Public Class ciudadano
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every backing field starts as Nothing. No constructor or initializer sets defaults, so a
        ''' fresh record, or one read from a response that omits an element, reports Nothing for
        ''' that property until something assigns it.
        ''' </summary>
        Private actaField As String
        
        ''' <summary>
        ''' XmlSerializer never touches these private fields. It reads and writes only through the
        ''' public properties, so renaming a field changes nothing in the XML. The order in which
        ''' the fields are declared has no effect on the element sequence either; that comes only
        ''' from the Order value on each property. Bindings also go through the properties, so none
        ''' of these names is visible outside the class.
        ''' </summary>
        Private actaDefuncionField As String
        
        ''' <summary>
        ''' No constructor is declared, so the class has the implicit public parameterless one.
        ''' XmlSerializer needs a parameterless constructor to create an empty record before it
        ''' calls the setters one element at a time. Adding a constructor with arguments and no
        ''' parameterless companion would make the serializer refuse the type.
        ''' </summary>
        Private actaMatrimonioField As String
        
        Private anioInscripcionField As String
        
        Private apellidosField As String
        
        Private calleField As String
        
        Private cantonDomicilioField As String
        
        Private cantonFallecimientoField As String
        
        Private cantonInscripcionField As String
        
        Private cantonInscripcionDefuncionField As String
        
        Private cantonInscripcionGeneroField As String
        
        Private cantonMatrimonioField As String
        
        Private cantonNacimientoField As String
        
        Private claseField As String
        
        Private claseDefuncionField As String
        
        Private claseMatrimonioField As String
        
        ''' <summary>
        ''' Under Option Strict Off, a value of another type assigned to any of these String
        ''' properties is converted silently rather than rejected at compile time. Setting
        ''' CodigoCantonDomicilio to the Integer 101 stores "101". The literal 0101 is also just the
        ''' number 101, so its leading zero never reaches the field. Text with a leading zero
        ''' survives only when it is assigned as a string.
        ''' </summary>
        Private codigoCantonDomicilioField As String
        
        Private codigoCantonFallecimientoField As String
        
        Private codigoCantonInscripcionField As String
        
        Private codigoCantonInscripcionDefuncionField As String
        
        Private codigoCantonInscripcionGeneroField As String
        
        Private codigoCantonMatrimonioField As String
        
        Private codigoCantonNacimientoField As String
        
        Private codigoCondicionCeduladoField As String
        
        Private codigoCondicionDonanteField As String
        
        Private codigoDomicilioField As String
        
        Private codigoErrorField As String
        
        Private codigoEstadoCivilField As String
        
        Private codigoGeneroField As String
        
        Private codigoGrupoEtnicoField As String
        
        Private codigoInstruccionField As String
        
        Private codigoLugarDefuncionField As String
        
        Private codigoLugarFallecimientoField As String
        
        Private codigoLugarInscripcionField As String
        
        Private codigoLugarInscripcionGeneroField As String
        
        Private codigoLugarMatrimonioField As String
        
        Private codigoLugarNacimientoField As String
        
        Private codigoNacionalidadField As String
        
        Private codigoNacionalidadMadreField As String
        
        Private codigoNacionalidadPadreField As String
        
        Private codigoPaisDomicilioField As String
        
        Private codigoPaisFallecimientoField As String
        
        Private codigoPaisInscripcionField As String
        
        Private codigoPaisInscripcionDefuncionField As String
        
        Private codigoPaisInscripcionGeneroField As String
        
        Private codigoPaisMatrimonioField As String
        
        Private codigoPaisNacimientoField As String
        
        Private codigoParroquiaDomicilioField As String
        
        Private codigoParroquiaFallecimientoField As String
        
        Private codigoParroquiaInscripcionField As String
        
        Private codigoParroquiaInscripcionDefuncionField As String
        
        Private codigoParroquiaInscripcionGeneroField As String
        
        Private codigoParroquiaMatrimonioField As String
        
        Private codigoParroquiaNacimientoField As String
        
        Private codigoProfesionField As String
        
        Private codigoProvinciaDomicilioField As String
        
        Private codigoProvinciaFallecimientoField As String
        
        Private codigoProvinciaInscripcionField As String
        
        Private codigoProvinciaInscripcionDefuncionField As String
        
        Private codigoProvinciaInscripcionGeneroField As String
        
        Private codigoProvinciaMatrimonioField As String
        
        Private codigoProvinciaNacimientoField As String
        
        Private codigoSexoField As String
        
        Private codigoTipoCedulaField As String
        
        Private condicionCeduladoField As String
        
        Private condicionDonanteField As String
        
        Private conyugeField As String
        
        Private domicilioField As String
        
        ''' <summary>
        ''' errorField needs no brackets. Only the public property's name collides with the Error
        ''' keyword; the private name ends in Field and is an ordinary identifier.
        ''' </summary>
        Private errorField As String
        
        Private estadoCivilField As String
        
        Private fechaActualizacionField As String
        
        Private fechaCedulacionField As String
        
        Private fechaFallecimientoField As String
        
        Private fechaInscripcionDefuncionField As String
        
        Private fechaInscripcionGeneroField As String
        
        Private fechaInscripcionNacimientoField As String
        
        Private fechaMatrimonioField As String
        
        Private fechaNacimientoField As String
        
        ''' <summary>
        ''' firmaField and fotografiaField are the only fields whose type is not String. They hold
        ''' Byte arrays that stay in memory, fully decoded, for as long as the record is referenced,
        ''' so a list of many records keeps every signature and photograph alive with it.
        ''' </summary>
        Private firmaField() As Byte
        
        Private firmaElectronicaField As String
        
        Private fotografiaField() As Byte
        
        Private generoField As String
        
        Private grupoEtnicoField As String
        
        Private individualDactilarField As String
        
        Private instruccionField As String
        
        Private lugarDefuncionField As String
        
        Private lugarFallecimientoField As String
        
        Private lugarInscripcionField As String
        
        Private lugarInscripcionGeneroField As String
        
        Private lugarMatrimonioField As String
        
        Private lugarNacimientoField As String
        
        ''' <summary>
        ''' The field is spelled nUIField while its property is NUI. Only the property name and the
        ''' string "NUI" passed in its setter are seen by the serializer and by bindings, so the
        ''' field's casing has no effect outside the class.
        ''' </summary>
        Private nUIField As String
        
        Private nacionalidadField As String
        
        Private nacionalidadMadreField As String
        
        Private nacionalidadPadreField As String
        
        Private nombreField As String
        
        Private nombreMadreField As String
        
        Private nombrePadreField As String
        
        Private nombresField As String
        
        Private nuiConyugeField As String
        
        Private nuiMadreField As String
        
        Private nuiPadreField As String
        
        Private numeroCasaField As String
        
        Private observacionField As String
        
        Private observacionInstitucionField As String
        
        Private paginaField As String
        
        Private paginaDefuncionField As String
        
        Private paginaMatrimonioField As String
        
        Private paisDomicilioField As String
        
        Private paisFallecimientoField As String
        
        Private paisInscripcionField As String
        
        Private paisInscripcionDefuncionField As String
        
        Private paisInscripcionGeneroField As String
        
        Private paisMatrimonioField As String
        
        Private paisNacimientoField As String
        
        Private parroquiaDomicilioField As String
        
        Private parroquiaFallecimientoField As String
        
        Private parroquiaInscripcionField As String
        
        Private parroquiaInscripcionDefuncionField As String
        
        Private parroquiaInscripcionGeneroField As String
        
        Private parroquiaMatrimonioField As String
        
        Private parroquiaNacimientoField As String
        
        Private profesionField As String
        
        Private provinciaDomicilioField As String
        
        Private provinciaFallecimientoField As String
        
        Private provinciaInscripcionField As String
        
        Private provinciaInscripcionDefuncionField As String
        
        Private provinciaInscripcionGeneroField As String
        
        Private provinciaMatrimonioField As String
        
        Private provinciaNacimientoField As String
        
        Private sexoField As String
        
        Private tipoCedulaField As String
        
        Private tomoField As String
        
        Private tomoDefuncionField As String
        
        ''' <summary>
        ''' One field backs each property, declared in the same sequence as the Order values, 135 in
        ''' all. A new element needs both a field here and a property with its own unused Order
        ''' number. A field on its own is neither written nor read.
        ''' </summary>
        Private tomoMatrimonioField As String
        
        ''' <summary>
        ''' Every serialized property carries an explicit Order, and XmlSerializer requires that
        ''' once one member of a type uses Order, all of them do. A property added without Order
        ''' makes the serializer refuse the type. The numbers run from 0 on Acta to 134 on
        ''' TomoMatrimonio, 135 elements in all, and they fix the sequence in which child elements
        ''' are written. Renumbering or inserting a property in the middle changes the XML the
        ''' service receives. With no ElementName given, each element is named exactly as its
        ''' property, for example &lt;Acta&gt;. Form Unqualified writes these children without the
        ''' registry namespace, even though the type itself sits in that namespace. The same
        ''' attribute shape repeats on every property below.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property Acta() As String
            Get
                ' The getter returns the field with no fallback. Visual Basic's = operator treats
                ' Nothing and "" as equal for strings, so If Acta = "" Then is True both for an
                ' absent element and for an empty one; only Acta Is Nothing separates them.
                ' Len(Acta) returns 0 for Nothing, while Acta.Length or Acta.Trim() on Nothing
                ' throws NullReferenceException.
                Return Me.actaField
            End Get
            Set
                ' The field is assigned before the event is raised. A handler that reads Acta back
                ' inside PropertyChanged therefore sees the new value. Raising first would show
                ' handlers the old one. Every setter below keeps this order.
                Me.actaField = value
                ' XmlSerializer fills a record through these public setters. Each element it reads
                ' raises a notice, but usually before any handler is attached to the new object.
                ' An element missing from the response never reaches its setter, so its property
                ' stays Nothing and no notice is raised for it. An element present but empty, such
                ' as <Acta/>, arrives as an empty string rather than Nothing. Code that tells
                ' "absent" from "blank" must test for both.
                Me.RaisePropertyChanged("Acta")
            End Set
        End Property
        
        ''' <summary>
        ''' On the way out, the rule mirrors the read side. A property left as Nothing is omitted
        ''' from the XML entirely, while an empty string is written as an empty element,
        ''' &lt;ActaDefuncion /&gt;. Clearing a value with Nothing and clearing it with "" therefore
        ''' send the service two different messages.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property ActaDefuncion() As String
            Get
                Return Me.actaDefuncionField
            End Get
            Set
                ' Nothing here trims, limits, changes case or checks the value. Whatever String is
                ' assigned, including one with surrounding spaces or line breaks, is exactly what
                ' the getter later returns and what the serializer writes.
                Me.actaDefuncionField = value
                ' If a PropertyChanged handler throws, the exception leaves this setter after
                ' actaDefuncionField already holds the new value. To the caller the assignment
                ' looks as if it failed, yet the record has changed, and any handlers that had not
                ' yet run for this change are skipped.
                Me.RaisePropertyChanged("ActaDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property ActaMatrimonio() As String
            Get
                Return Me.actaMatrimonioField
            End Get
            Set
                Me.actaMatrimonioField = value
                ' Because the value is not compared first, a handler might react to a change in
                ' ActaMatrimonio by assigning ActaMatrimonio again, even to identical text. That
                ' re-enters this setter and raises the event once more. If the handler does so
                ' unconditionally, the cycle repeats until the stack overflows, so such a handler
                ' must compare before it assigns.
                Me.RaisePropertyChanged("ActaMatrimonio")
            End Set
        End Property
        
        ''' <summary>
        ''' The year is also held as text, not a number. A missing or empty element does not become
        ''' zero here, and arithmetic on it needs an explicit conversion that can fail.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property AnioInscripcion() As String
            Get
                ' Converting the year is left to the caller, and the choice of conversion decides
                ' what happens on bad input. CInt("") throws InvalidCastException.
                ' Integer.TryParse instead returns False and sets its result to 0 for Nothing, for
                ' an empty string and for text such as "20x0". That lets a caller tell a missing
                ' year from a real one without catching exceptions.
                Return Me.anioInscripcionField
            End Get
            Set
                ' With Option Strict Off, AnioInscripcion = 2010 compiles and stores the text
                ' "2010". Assigning Nothing empties the property again and, like any other value,
                ' still raises the notice below.
                Me.anioInscripcionField = value
                ' When several handlers are attached, they run one after another in the order they
                ' were added, all before this setter returns. A handler added later therefore sees
                ' the new value only after every earlier handler has finished with it.
                Me.RaisePropertyChanged("AnioInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property Apellidos() As String
            Get
                Return Me.apellidosField
            End Get
            Set
                Me.apellidosField = value
                ' "Apellidos" is a plain string literal that the compiler never checks against the
                ' property. If the property is renamed and this string is not, the XML element
                ' follows the new name while bindings on the new name are never notified.
                ' Listeners on the old name keep receiving notices for a property that no longer
                ' exists.
                Me.RaisePropertyChanged("Apellidos")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property Calle() As String
            Get
                Return Me.calleField
            End Get
            Set
                Me.calleField = value
                Me.RaisePropertyChanged("Calle")
            End Set
        End Property
        
        ''' <summary>
        ''' Seven Canton text elements sit at Orders 6 to 12, with the suffixes Domicilio,
        ''' Fallecimiento, Inscripcion, InscripcionDefuncion, InscripcionGenero, Matrimonio and
        ''' Nacimiento. Seven CodigoCanton elements with the same suffixes sit at Orders 16 to 22.
        ''' Because Order follows name sorting, each text and its code are ten positions apart on
        ''' the wire, for example CantonDomicilio at 6 and CodigoCantonDomicilio at 16.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property CantonDomicilio() As String
            Get
                ' Element names match case-sensitively, as XML names always do. An incoming
                ' <cantonDomicilio> or <CANTONDOMICILIO> does not fill this property, which then
                ' stays Nothing.
                Return Me.cantonDomicilioField
            End Get
            Set
                Me.cantonDomicilioField = value
                Me.RaisePropertyChanged("CantonDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property CantonFallecimiento() As String
            Get
                Return Me.cantonFallecimientoField
            End Get
            Set
                Me.cantonFallecimientoField = value
                Me.RaisePropertyChanged("CantonFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property CantonInscripcion() As String
            Get
                Return Me.cantonInscripcionField
            End Get
            Set
                Me.cantonInscripcionField = value
                Me.RaisePropertyChanged("CantonInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=9)>  _
        Public Property CantonInscripcionDefuncion() As String
            Get
                Return Me.cantonInscripcionDefuncionField
            End Get
            Set
                Me.cantonInscripcionDefuncionField = value
                Me.RaisePropertyChanged("CantonInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=10)>  _
        Public Property CantonInscripcionGenero() As String
            Get
                Return Me.cantonInscripcionGeneroField
            End Get
            Set
                Me.cantonInscripcionGeneroField = value
                Me.RaisePropertyChanged("CantonInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=11)>  _
        Public Property CantonMatrimonio() As String
            Get
                Return Me.cantonMatrimonioField
            End Get
            Set
                Me.cantonMatrimonioField = value
                Me.RaisePropertyChanged("CantonMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=12)>  _
        Public Property CantonNacimiento() As String
            Get
                Return Me.cantonNacimientoField
            End Get
            Set
                Me.cantonNacimientoField = value
                Me.RaisePropertyChanged("CantonNacimiento")
            End Set
        End Property
        
        ''' <summary>
        ''' Clase, ClaseDefuncion and ClaseMatrimonio follow the same three-way split as the Tomo,
        ''' Pagina and Acta references. They are three separate text elements at Orders 13, 14 and
        ''' 15, and none is derived from another.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=13)>  _
        Public Property Clase() As String
            Get
                Return Me.claseField
            End Get
            Set
                Me.claseField = value
                Me.RaisePropertyChanged("Clase")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=14)>  _
        Public Property ClaseDefuncion() As String
            Get
                Return Me.claseDefuncionField
            End Get
            Set
                Me.claseDefuncionField = value
                Me.RaisePropertyChanged("ClaseDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=15)>  _
        Public Property ClaseMatrimonio() As String
            Get
                Return Me.claseMatrimonioField
            End Get
            Set
                Me.claseMatrimonioField = value
                Me.RaisePropertyChanged("ClaseMatrimonio")
            End Set
        End Property
        
        ''' <summary>
        ''' Each place comes as separate code and text elements, for example CodigoCantonDomicilio
        ''' beside CantonDomicilio. The same holds for the Provincia, Parroquia, Pais and Lugar
        ''' groups across domicile, birth, marriage, death and registration. These are independent
        ''' fields: assigning one never updates its partner. A screen that edits a code must also
        ''' set the matching text, or the two disagree.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=16)>  _
        Public Property CodigoCantonDomicilio() As String
            Get
                ' No code is checked against a list of real places, and nothing tests that a
                ' CodigoCantonDomicilio belongs to the CodigoProvinciaDomicilio beside it. Any
                ' string, including letters, blanks or Nothing, is stored and written as is.
                Return Me.codigoCantonDomicilioField
            End Get
            Set
                Me.codigoCantonDomicilioField = value
                Me.RaisePropertyChanged("CodigoCantonDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=17)>  _
        Public Property CodigoCantonFallecimiento() As String
            Get
                Return Me.codigoCantonFallecimientoField
            End Get
            Set
                Me.codigoCantonFallecimientoField = value
                Me.RaisePropertyChanged("CodigoCantonFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=18)>  _
        Public Property CodigoCantonInscripcion() As String
            Get
                Return Me.codigoCantonInscripcionField
            End Get
            Set
                Me.codigoCantonInscripcionField = value
                Me.RaisePropertyChanged("CodigoCantonInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=19)>  _
        Public Property CodigoCantonInscripcionDefuncion() As String
            Get
                Return Me.codigoCantonInscripcionDefuncionField
            End Get
            Set
                Me.codigoCantonInscripcionDefuncionField = value
                Me.RaisePropertyChanged("CodigoCantonInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=20)>  _
        Public Property CodigoCantonInscripcionGenero() As String
            Get
                Return Me.codigoCantonInscripcionGeneroField
            End Get
            Set
                Me.codigoCantonInscripcionGeneroField = value
                Me.RaisePropertyChanged("CodigoCantonInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=21)>  _
        Public Property CodigoCantonMatrimonio() As String
            Get
                Return Me.codigoCantonMatrimonioField
            End Get
            Set
                Me.codigoCantonMatrimonioField = value
                Me.RaisePropertyChanged("CodigoCantonMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=22)>  _
        Public Property CodigoCantonNacimiento() As String
            Get
                Return Me.codigoCantonNacimientoField
            End Get
            Set
                Me.codigoCantonNacimientoField = value
                Me.RaisePropertyChanged("CodigoCantonNacimiento")
            End Set
        End Property
        
        ''' <summary>
        ''' The Codigo... condition, status, gender, sex, ethnic group, instruction, profession,
        ''' nationality and Cedula type values are all strings. Each has a text counterpart
        ''' (CondicionCedulado, EstadoCivil, Genero and so on) that is set and notified separately.
        ''' No lookup between code and text happens in this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=23)>  _
        Public Property CodigoCondicionCedulado() As String
            Get
                ' When a screen updates both a code and its text, setting them one after another
                ' raises two separate notices. A handler that runs after the first assignment sees
                ' the new CodigoCondicionCedulado beside the old CondicionCedulado, so handlers
                ' that read both must allow for that brief mismatch.
                Return Me.codigoCondicionCeduladoField
            End Get
            Set
                Me.codigoCondicionCeduladoField = value
                Me.RaisePropertyChanged("CodigoCondicionCedulado")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=24)>  _
        Public Property CodigoCondicionDonante() As String
            Get
                Return Me.codigoCondicionDonanteField
            End Get
            Set
                Me.codigoCondicionDonanteField = value
                Me.RaisePropertyChanged("CodigoCondicionDonante")
            End Set
        End Property
        
        ''' <summary>
        ''' CodigoDomicilio is a separate element from Domicilio, Calle and NumeroCasa. Setting it
        ''' raises a notice for CodigoDomicilio only and leaves those three untouched.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=25)>  _
        Public Property CodigoDomicilio() As String
            Get
                Return Me.codigoDomicilioField
            End Get
            Set
                Me.codigoDomicilioField = value
                Me.RaisePropertyChanged("CodigoDomicilio")
            End Set
        End Property
        
        ''' <summary>
        ''' CodigoError and Error are ordinary elements of the same record as the citizen data. This
        ''' class neither sets them nor reads them, and nothing here ties their values to whether
        ''' the other fields are filled.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=26)>  _
        Public Property CodigoError() As String
            Get
                ' A filled CodigoError does not make deserialization fail. The record is built and
                ' returned like any other, with its remaining properties set from whatever
                ' elements came with it, and it is left to the caller to inspect these two values.
                Return Me.codigoErrorField
            End Get
            Set
                Me.codigoErrorField = value
                Me.RaisePropertyChanged("CodigoError")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=27)>  _
        Public Property CodigoEstadoCivil() As String
            Get
                ' Code and text travel far apart in the XML: CodigoEstadoCivil is at Order 27 and
                ' EstadoCivil at 69. The sequence follows name sorting rather than pairing, and a
                ' reader of the raw XML has to look in both places.
                Return Me.codigoEstadoCivilField
            End Get
            Set
                Me.codigoEstadoCivilField = value
                Me.RaisePropertyChanged("CodigoEstadoCivil")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=28)>  _
        Public Property CodigoGenero() As String
            Get
                Return Me.codigoGeneroField
            End Get
            Set
                Me.codigoGeneroField = value
                Me.RaisePropertyChanged("CodigoGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=29)>  _
        Public Property CodigoGrupoEtnico() As String
            Get
                Return Me.codigoGrupoEtnicoField
            End Get
            Set
                Me.codigoGrupoEtnicoField = value
                Me.RaisePropertyChanged("CodigoGrupoEtnico")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=30)>  _
        Public Property CodigoInstruccion() As String
            Get
                Return Me.codigoInstruccionField
            End Get
            Set
                Me.codigoInstruccionField = value
                Me.RaisePropertyChanged("CodigoInstruccion")
            End Set
        End Property
        
        ''' <summary>
        ''' CodigoLugarDefuncion (31) and CodigoLugarFallecimiento (32) are two distinct elements
        ''' with their own storage and notices, as are LugarDefuncion (85) and LugarFallecimiento
        ''' (86). Neither is derived from the other, and both can hold different values at once.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=31)>  _
        Public Property CodigoLugarDefuncion() As String
            Get
                Return Me.codigoLugarDefuncionField
            End Get
            Set
                Me.codigoLugarDefuncionField = value
                Me.RaisePropertyChanged("CodigoLugarDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=32)>  _
        Public Property CodigoLugarFallecimiento() As String
            Get
                Return Me.codigoLugarFallecimientoField
            End Get
            Set
                Me.codigoLugarFallecimientoField = value
                Me.RaisePropertyChanged("CodigoLugarFallecimiento")
            End Set
        End Property
        
        ''' <summary>
        ''' Six Lugar texts at Orders 85 to 90 carry the suffixes Defuncion, Fallecimiento,
        ''' Inscripcion, InscripcionGenero, Matrimonio and Nacimiento. They pair with six
        ''' CodigoLugar codes at Orders 31 to 36, each text 54 positions after its code, for example
        ''' 31 to 85. Unlike the Canton, Pais, Parroquia and Provincia groups, this group has no
        ''' Domicilio or InscripcionDefuncion member.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=33)>  _
        Public Property CodigoLugarInscripcion() As String
            Get
                Return Me.codigoLugarInscripcionField
            End Get
            Set
                Me.codigoLugarInscripcionField = value
                Me.RaisePropertyChanged("CodigoLugarInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=34)>  _
        Public Property CodigoLugarInscripcionGenero() As String
            Get
                Return Me.codigoLugarInscripcionGeneroField
            End Get
            Set
                Me.codigoLugarInscripcionGeneroField = value
                Me.RaisePropertyChanged("CodigoLugarInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=35)>  _
        Public Property CodigoLugarMatrimonio() As String
            Get
                Return Me.codigoLugarMatrimonioField
            End Get
            Set
                Me.codigoLugarMatrimonioField = value
                Me.RaisePropertyChanged("CodigoLugarMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=36)>  _
        Public Property CodigoLugarNacimiento() As String
            Get
                Return Me.codigoLugarNacimientoField
            End Get
            Set
                Me.codigoLugarNacimientoField = value
                Me.RaisePropertyChanged("CodigoLugarNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=37)>  _
        Public Property CodigoNacionalidad() As String
            Get
                ' The three nationality codes sit at Orders 37, 38 and 39, and their texts
                ' Nacionalidad, NacionalidadMadre and NacionalidadPadre at 92, 93 and 94, each 55
                ' positions after its code. Setting the person's nationality leaves both parents'
                ' values unchanged.
                Return Me.codigoNacionalidadField
            End Get
            Set
                Me.codigoNacionalidadField = value
                Me.RaisePropertyChanged("CodigoNacionalidad")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=38)>  _
        Public Property CodigoNacionalidadMadre() As String
            Get
                Return Me.codigoNacionalidadMadreField
            End Get
            Set
                Me.codigoNacionalidadMadreField = value
                Me.RaisePropertyChanged("CodigoNacionalidadMadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=39)>  _
        Public Property CodigoNacionalidadPadre() As String
            Get
                Return Me.codigoNacionalidadPadreField
            End Get
            Set
                Me.codigoNacionalidadPadreField = value
                Me.RaisePropertyChanged("CodigoNacionalidadPadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=40)>  _
        Public Property CodigoPaisDomicilio() As String
            Get
                ' Seven Pais texts at Orders 108 to 114 pair with seven CodigoPais codes at Orders
                ' 40 to 46, each text 68 positions after its code, for example CodigoPaisDomicilio
                ' at 40 and PaisDomicilio at 108.
                Return Me.codigoPaisDomicilioField
            End Get
            Set
                Me.codigoPaisDomicilioField = value
                Me.RaisePropertyChanged("CodigoPaisDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=41)>  _
        Public Property CodigoPaisFallecimiento() As String
            Get
                Return Me.codigoPaisFallecimientoField
            End Get
            Set
                Me.codigoPaisFallecimientoField = value
                Me.RaisePropertyChanged("CodigoPaisFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=42)>  _
        Public Property CodigoPaisInscripcion() As String
            Get
                Return Me.codigoPaisInscripcionField
            End Get
            Set
                Me.codigoPaisInscripcionField = value
                Me.RaisePropertyChanged("CodigoPaisInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=43)>  _
        Public Property CodigoPaisInscripcionDefuncion() As String
            Get
                Return Me.codigoPaisInscripcionDefuncionField
            End Get
            Set
                Me.codigoPaisInscripcionDefuncionField = value
                Me.RaisePropertyChanged("CodigoPaisInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=44)>  _
        Public Property CodigoPaisInscripcionGenero() As String
            Get
                Return Me.codigoPaisInscripcionGeneroField
            End Get
            Set
                Me.codigoPaisInscripcionGeneroField = value
                Me.RaisePropertyChanged("CodigoPaisInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=45)>  _
        Public Property CodigoPaisMatrimonio() As String
            Get
                Return Me.codigoPaisMatrimonioField
            End Get
            Set
                Me.codigoPaisMatrimonioField = value
                Me.RaisePropertyChanged("CodigoPaisMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=46)>  _
        Public Property CodigoPaisNacimiento() As String
            Get
                Return Me.codigoPaisNacimientoField
            End Get
            Set
                Me.codigoPaisNacimientoField = value
                Me.RaisePropertyChanged("CodigoPaisNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=47)>  _
        Public Property CodigoParroquiaDomicilio() As String
            Get
                ' Seven Parroquia texts at Orders 115 to 121 pair with seven CodigoParroquia codes
                ' at Orders 47 to 53, again 68 positions apart, for example
                ' CodigoParroquiaNacimiento at 53 and ParroquiaNacimiento at 121.
                Return Me.codigoParroquiaDomicilioField
            End Get
            Set
                Me.codigoParroquiaDomicilioField = value
                Me.RaisePropertyChanged("CodigoParroquiaDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=48)>  _
        Public Property CodigoParroquiaFallecimiento() As String
            Get
                Return Me.codigoParroquiaFallecimientoField
            End Get
            Set
                Me.codigoParroquiaFallecimientoField = value
                Me.RaisePropertyChanged("CodigoParroquiaFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=49)>  _
        Public Property CodigoParroquiaInscripcion() As String
            Get
                Return Me.codigoParroquiaInscripcionField
            End Get
            Set
                Me.codigoParroquiaInscripcionField = value
                Me.RaisePropertyChanged("CodigoParroquiaInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=50)>  _
        Public Property CodigoParroquiaInscripcionDefuncion() As String
            Get
                Return Me.codigoParroquiaInscripcionDefuncionField
            End Get
            Set
                Me.codigoParroquiaInscripcionDefuncionField = value
                Me.RaisePropertyChanged("CodigoParroquiaInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=51)>  _
        Public Property CodigoParroquiaInscripcionGenero() As String
            Get
                Return Me.codigoParroquiaInscripcionGeneroField
            End Get
            Set
                Me.codigoParroquiaInscripcionGeneroField = value
                Me.RaisePropertyChanged("CodigoParroquiaInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=52)>  _
        Public Property CodigoParroquiaMatrimonio() As String
            Get
                Return Me.codigoParroquiaMatrimonioField
            End Get
            Set
                Me.codigoParroquiaMatrimonioField = value
                Me.RaisePropertyChanged("CodigoParroquiaMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=53)>  _
        Public Property CodigoParroquiaNacimiento() As String
            Get
                Return Me.codigoParroquiaNacimientoField
            End Get
            Set
                Me.codigoParroquiaNacimientoField = value
                Me.RaisePropertyChanged("CodigoParroquiaNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=54)>  _
        Public Property CodigoProfesion() As String
            Get
                Return Me.codigoProfesionField
            End Get
            Set
                Me.codigoProfesionField = value
                Me.RaisePropertyChanged("CodigoProfesion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=55)>  _
        Public Property CodigoProvinciaDomicilio() As String
            Get
                ' Seven Provincia texts at Orders 123 to 129 pair with seven CodigoProvincia codes
                ' at Orders 55 to 61, 68 positions apart. Profesion at 122 sits between the
                ' Parroquia and Provincia texts, just as CodigoProfesion at 54 sits between their
                ' codes.
                Return Me.codigoProvinciaDomicilioField
            End Get
            Set
                Me.codigoProvinciaDomicilioField = value
                Me.RaisePropertyChanged("CodigoProvinciaDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=56)>  _
        Public Property CodigoProvinciaFallecimiento() As String
            Get
                Return Me.codigoProvinciaFallecimientoField
            End Get
            Set
                Me.codigoProvinciaFallecimientoField = value
                Me.RaisePropertyChanged("CodigoProvinciaFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=57)>  _
        Public Property CodigoProvinciaInscripcion() As String
            Get
                Return Me.codigoProvinciaInscripcionField
            End Get
            Set
                Me.codigoProvinciaInscripcionField = value
                Me.RaisePropertyChanged("CodigoProvinciaInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=58)>  _
        Public Property CodigoProvinciaInscripcionDefuncion() As String
            Get
                Return Me.codigoProvinciaInscripcionDefuncionField
            End Get
            Set
                Me.codigoProvinciaInscripcionDefuncionField = value
                Me.RaisePropertyChanged("CodigoProvinciaInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=59)>  _
        Public Property CodigoProvinciaInscripcionGenero() As String
            Get
                Return Me.codigoProvinciaInscripcionGeneroField
            End Get
            Set
                Me.codigoProvinciaInscripcionGeneroField = value
                Me.RaisePropertyChanged("CodigoProvinciaInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=60)>  _
        Public Property CodigoProvinciaMatrimonio() As String
            Get
                Return Me.codigoProvinciaMatrimonioField
            End Get
            Set
                Me.codigoProvinciaMatrimonioField = value
                Me.RaisePropertyChanged("CodigoProvinciaMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=61)>  _
        Public Property CodigoProvinciaNacimiento() As String
            Get
                Return Me.codigoProvinciaNacimientoField
            End Get
            Set
                Me.codigoProvinciaNacimientoField = value
                Me.RaisePropertyChanged("CodigoProvinciaNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=62)>  _
        Public Property CodigoSexo() As String
            Get
                ' CodigoSexo (62) with Sexo (130) and CodigoGenero (28) with Genero (81) are two
                ' unrelated pairs. Setting one pair neither fills nor clears the other, and both
                ' pairs may hold different values at once.
                Return Me.codigoSexoField
            End Get
            Set
                Me.codigoSexoField = value
                Me.RaisePropertyChanged("CodigoSexo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=63)>  _
        Public Property CodigoTipoCedula() As String
            Get
                ' CodigoTipoCedula at 63 and TipoCedula at 131 are another code and text pair 68
                ' positions apart. Neither is looked up from the other.
                Return Me.codigoTipoCedulaField
            End Get
            Set
                Me.codigoTipoCedulaField = value
                Me.RaisePropertyChanged("CodigoTipoCedula")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=64)>  _
        Public Property CondicionCedulado() As String
            Get
                ' Comparing this text with = is exact and case-sensitive, because the file sets no
                ' Option Compare and the default is Binary. "abc" = "ABC" is False, and a trailing
                ' space also makes two values unequal.
                Return Me.condicionCeduladoField
            End Get
            Set
                Me.condicionCeduladoField = value
                Me.RaisePropertyChanged("CondicionCedulado")
            End Set
        End Property
        
        ''' <summary>
        ''' CondicionDonante and CodigoCondicionDonante are stored separately. An empty text with a
        ''' filled code, or the reverse, is accepted as is.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=65)>  _
        Public Property CondicionDonante() As String
            Get
                Return Me.condicionDonanteField
            End Get
            Set
                Me.condicionDonanteField = value
                Me.RaisePropertyChanged("CondicionDonante")
            End Set
        End Property
        
        ''' <summary>
        ''' Conyuge and NuiConyuge are independent strings, as are NombreMadre with NuiMadre and
        ''' NombrePadre with NuiPadre. Changing a name does not clear or check the matching NUI, or
        ''' the reverse.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=66)>  _
        Public Property Conyuge() As String
            Get
                Return Me.conyugeField
            End Get
            Set
                Me.conyugeField = value
                Me.RaisePropertyChanged("Conyuge")
            End Set
        End Property
        
        ''' <summary>
        ''' Domicilio, Calle and NumeroCasa are each stored as sent. Domicilio is not composed from
        ''' Calle and NumeroCasa, and setting one raises a notice only for that one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=67)>  _
        Public Property Domicilio() As String
            Get
                Return Me.domicilioField
            End Get
            Set
                Me.domicilioField = value
                Me.RaisePropertyChanged("Domicilio")
            End Set
        End Property
        
        ''' <summary>
        ''' Error is a Visual Basic keyword, so the property name needs brackets. The brackets are
        ''' not part of the name: the element is written as &lt;Error&gt;, and the change notice
        ''' uses the plain string "Error", which is what bindings must listen for.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=68)>  _
        Public Property [Error]() As String
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
                Me.RaisePropertyChanged("Error")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=69)>  _
        Public Property EstadoCivil() As String
            Get
                Return Me.estadoCivilField
            End Get
            Set
                Me.estadoCivilField = value
                Me.RaisePropertyChanged("EstadoCivil")
            End Set
        End Property
        
        ''' <summary>
        ''' All dates in this record are plain strings: FechaActualizacion, FechaCedulacion,
        ''' FechaFallecimiento, FechaInscripcionDefuncion, FechaInscripcionGenero,
        ''' FechaInscripcionNacimiento, FechaMatrimonio and FechaNacimiento. The text is kept
        ''' exactly as received, with no parsing or checking. Turning one into a date is up to the
        ''' caller, and that conversion must cope with Nothing, an empty string and any format the
        ''' service sends.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=70)>  _
        Public Property FechaActualizacion() As String
            Get
                ' Comparing or sorting these date strings orders them as text, not as dates.
                ' "10/01/2000" sorts before "9/01/2000" because the character '1' comes before
                ' '9', whatever days those strings name. Any chronological comparison needs the
                ' values converted first.
                Return Me.fechaActualizacionField
            End Get
            Set
                ' The conversion the caller picks decides both failures and meaning.
                ' DateTime.Parse throws ArgumentNullException for Nothing and FormatException for
                ' "". It also reads "01/02/2000" by the current culture, as the first of February
                ' in one culture and the second of January in another. DateTime.ParseExact with a
                ' fixed format and CultureInfo.InvariantCulture removes that culture dependence.
                Me.fechaActualizacionField = value
                Me.RaisePropertyChanged("FechaActualizacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=71)>  _
        Public Property FechaCedulacion() As String
            Get
                Return Me.fechaCedulacionField
            End Get
            Set
                Me.fechaCedulacionField = value
                Me.RaisePropertyChanged("FechaCedulacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=72)>  _
        Public Property FechaFallecimiento() As String
            Get
                ' Nothing ties a filled FechaFallecimiento to the Fallecimiento place elements, or
                ' to the Defuncion references and places. Each may be filled or Nothing
                ' independently of the others.
                Return Me.fechaFallecimientoField
            End Get
            Set
                Me.fechaFallecimientoField = value
                Me.RaisePropertyChanged("FechaFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=73)>  _
        Public Property FechaInscripcionDefuncion() As String
            Get
                Return Me.fechaInscripcionDefuncionField
            End Get
            Set
                ' FechaInscripcionDefuncion and FechaFallecimiento are separate dates at Orders 73
                ' and 72. Setting one never fills or adjusts the other.
                Me.fechaInscripcionDefuncionField = value
                Me.RaisePropertyChanged("FechaInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=74)>  _
        Public Property FechaInscripcionGenero() As String
            Get
                Return Me.fechaInscripcionGeneroField
            End Get
            Set
                Me.fechaInscripcionGeneroField = value
                Me.RaisePropertyChanged("FechaInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=75)>  _
        Public Property FechaInscripcionNacimiento() As String
            Get
                Return Me.fechaInscripcionNacimientoField
            End Get
            Set
                Me.fechaInscripcionNacimientoField = value
                Me.RaisePropertyChanged("FechaInscripcionNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=76)>  _
        Public Property FechaMatrimonio() As String
            Get
                Return Me.fechaMatrimonioField
            End Get
            Set
                Me.fechaMatrimonioField = value
                Me.RaisePropertyChanged("FechaMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=77)>  _
        Public Property FechaNacimiento() As String
            Get
                Return Me.fechaNacimientoField
            End Get
            Set
                Me.fechaNacimientoField = value
                Me.RaisePropertyChanged("FechaNacimiento")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes the serializer write these bytes as base64 text inside
        ''' &lt;Firma&gt; and decode them on read. When the array is Nothing the element is left out
        ''' entirely, and a record read without a &lt;Firma&gt; element keeps Nothing here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=78)>  _
        Public Property Firma() As Byte()
            Get
                ' The getter hands back the stored array itself, not a copy. Writing into the
                ' returned array changes this record's bytes without raising PropertyChanged, so
                ' bound screens are not told.
                Return Me.firmaField
            End Get
            Set
                ' Only the reference is stored. If the caller keeps the array it passed in and
                ' later changes its contents, the record sees those changes with no notice. A
                ' change shows up on bound screens only when a new array is assigned.
                Me.firmaField = value
                ' Base64 turns every 3 bytes into 4 characters and pads the last group with =. A
                ' 3000-byte signature becomes 4000 characters of text inside <Firma>. A 10-byte
                ' array becomes 16 characters: three full groups give 12, and the one leftover
                ' byte gives 2 characters plus ==.
                Me.RaisePropertyChanged("Firma")
            End Set
        End Property
        
        ''' <summary>
        ''' FirmaElectronica is a string element, separate from the Firma byte array. It has no
        ''' DataType, so it is written as ordinary text, not decoded from base64.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=79)>  _
        Public Property FirmaElectronica() As String
            Get
                Return Me.firmaElectronicaField
            End Get
            Set
                Me.firmaElectronicaField = value
                Me.RaisePropertyChanged("FirmaElectronica")
            End Set
        End Property
        
        ''' <summary>
        ''' Same base64Binary handling as Firma: base64 text in &lt;Fotografia&gt;, element omitted
        ''' when the array is Nothing. The getter and setter share the array reference with the
        ''' caller in the same way, so editing the bytes in place raises no notice.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="base64Binary", Order:=80)>  _
        Public Property Fotografia() As Byte()
            Get
                ' A zero-length array is not Nothing. It is still written, as an element with no
                ' text, and reading such an empty element back gives a zero-length array rather
                ' than Nothing. Code checking for a missing photograph therefore needs both
                ' Fotografia Is Nothing and Fotografia.Length = 0, tested in that order, since
                ' Length on Nothing throws NullReferenceException.
                Return Me.fotografiaField
            End Get
            Set
                ' If <Fotografia> holds text that is not valid base64, XmlSerializer.Deserialize
                ' fails with an InvalidOperationException for the whole record, not only this
                ' property. No partially filled ciudadano is handed back in that case.
                Me.fotografiaField = value
                Me.RaisePropertyChanged("Fotografia")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=81)>  _
        Public Property Genero() As String
            Get
                Return Me.generoField
            End Get
            Set
                Me.generoField = value
                Me.RaisePropertyChanged("Genero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=82)>  _
        Public Property GrupoEtnico() As String
            Get
                Return Me.grupoEtnicoField
            End Get
            Set
                Me.grupoEtnicoField = value
                Me.RaisePropertyChanged("GrupoEtnico")
            End Set
        End Property
        
        ''' <summary>
        ''' IndividualDactilar is kept as text exactly as received. This class applies no length or
        ''' format rule to it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=83)>  _
        Public Property IndividualDactilar() As String
            Get
                Return Me.individualDactilarField
            End Get
            Set
                Me.individualDactilarField = value
                Me.RaisePropertyChanged("IndividualDactilar")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=84)>  _
        Public Property Instruccion() As String
            Get
                Return Me.instruccionField
            End Get
            Set
                Me.instruccionField = value
                Me.RaisePropertyChanged("Instruccion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=85)>  _
        Public Property LugarDefuncion() As String
            Get
                Return Me.lugarDefuncionField
            End Get
            Set
                Me.lugarDefuncionField = value
                Me.RaisePropertyChanged("LugarDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=86)>  _
        Public Property LugarFallecimiento() As String
            Get
                Return Me.lugarFallecimientoField
            End Get
            Set
                Me.lugarFallecimientoField = value
                Me.RaisePropertyChanged("LugarFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=87)>  _
        Public Property LugarInscripcion() As String
            Get
                Return Me.lugarInscripcionField
            End Get
            Set
                Me.lugarInscripcionField = value
                Me.RaisePropertyChanged("LugarInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=88)>  _
        Public Property LugarInscripcionGenero() As String
            Get
                Return Me.lugarInscripcionGeneroField
            End Get
            Set
                Me.lugarInscripcionGeneroField = value
                Me.RaisePropertyChanged("LugarInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=89)>  _
        Public Property LugarMatrimonio() As String
            Get
                Return Me.lugarMatrimonioField
            End Get
            Set
                Me.lugarMatrimonioField = value
                Me.RaisePropertyChanged("LugarMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=90)>  _
        Public Property LugarNacimiento() As String
            Get
                Return Me.lugarNacimientoField
            End Get
            Set
                Me.lugarNacimientoField = value
                Me.RaisePropertyChanged("LugarNacimiento")
            End Set
        End Property
        
        ''' <summary>
        ''' The Order values follow the ordinal sort of the property names, which is why NUI (91)
        ''' comes before Nacionalidad (92). Compared character by character, uppercase 'U' (code 85)
        ''' sorts before lowercase 'a' (code 97). For the same reason NuiConyuge (99) follows
        ''' Nombres (98), since 'u' (117) is greater than 'o' (111). Nombre (95) precedes
        ''' NombreMadre (96) because a shorter prefix sorts first. The sequence on the wire comes
        ''' from these numbers, not from the names. A renamed property keeps its place unless its
        ''' Order changes too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=91)>  _
        Public Property NUI() As String
            Get
                ' Kept as text, the value holds its leading zeros. Converting it to a number loses
                ' them: CLng("0123456789") gives 123456789, and turning that back into a string
                ' does not restore the zero. Comparisons between NUI values therefore belong on
                ' the strings themselves.
                Return Me.nUIField
            End Get
            Set
                ' No lock guards the fields. Replacing a string reference is a single write, so a
                ' reader on another thread sees either the old NUI or the new one, never a mix.
                ' While another thread is still filling the record, however, a reader that checks
                ' NUI and then other properties can see some of them updated and some not.
                Me.nUIField = value
                Me.RaisePropertyChanged("NUI")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=92)>  _
        Public Property Nacionalidad() As String
            Get
                Return Me.nacionalidadField
            End Get
            Set
                Me.nacionalidadField = value
                Me.RaisePropertyChanged("Nacionalidad")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=93)>  _
        Public Property NacionalidadMadre() As String
            Get
                Return Me.nacionalidadMadreField
            End Get
            Set
                Me.nacionalidadMadreField = value
                Me.RaisePropertyChanged("NacionalidadMadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=94)>  _
        Public Property NacionalidadPadre() As String
            Get
                Return Me.nacionalidadPadreField
            End Get
            Set
                Me.nacionalidadPadreField = value
                Me.RaisePropertyChanged("NacionalidadPadre")
            End Set
        End Property
        
        ''' <summary>
        ''' Nombre, Nombres and Apellidos are three separate elements. None is built from the
        ''' others, so a screen showing Nombre does not change when Nombres or Apellidos is
        ''' assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=95)>  _
        Public Property Nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
                Me.RaisePropertyChanged("Nombre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=96)>  _
        Public Property NombreMadre() As String
            Get
                Return Me.nombreMadreField
            End Get
            Set
                Me.nombreMadreField = value
                Me.RaisePropertyChanged("NombreMadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=97)>  _
        Public Property NombrePadre() As String
            Get
                Return Me.nombrePadreField
            End Get
            Set
                Me.nombrePadreField = value
                Me.RaisePropertyChanged("NombrePadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=98)>  _
        Public Property Nombres() As String
            Get
                Return Me.nombresField
            End Get
            Set
                Me.nombresField = value
                Me.RaisePropertyChanged("Nombres")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=99)>  _
        Public Property NuiConyuge() As String
            Get
                Return Me.nuiConyugeField
            End Get
            Set
                Me.nuiConyugeField = value
                Me.RaisePropertyChanged("NuiConyuge")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=100)>  _
        Public Property NuiMadre() As String
            Get
                Return Me.nuiMadreField
            End Get
            Set
                Me.nuiMadreField = value
                Me.RaisePropertyChanged("NuiMadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=101)>  _
        Public Property NuiPadre() As String
            Get
                Return Me.nuiPadreField
            End Get
            Set
                Me.nuiPadreField = value
                Me.RaisePropertyChanged("NuiPadre")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=102)>  _
        Public Property NumeroCasa() As String
            Get
                ' Being text, NumeroCasa can hold characters that a number cannot, and it is
                ' stored without any check. A caller that converts it to a number must handle
                ' failure, as with the year.
                Return Me.numeroCasaField
            End Get
            Set
                Me.numeroCasaField = value
                Me.RaisePropertyChanged("NumeroCasa")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=103)>  _
        Public Property Observacion() As String
            Get
                ' Observacion and ObservacionInstitucion are two independent text elements at
                ' Orders 103 and 104. Neither is appended to or copied from the other.
                Return Me.observacionField
            End Get
            Set
                Me.observacionField = value
                Me.RaisePropertyChanged("Observacion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=104)>  _
        Public Property ObservacionInstitucion() As String
            Get
                Return Me.observacionInstitucionField
            End Get
            Set
                Me.observacionInstitucionField = value
                Me.RaisePropertyChanged("ObservacionInstitucion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=105)>  _
        Public Property Pagina() As String
            Get
                ' Pagina is compared as text, so Pagina = "5" is False when the stored value is
                ' "05". The same holds for PaginaDefuncion, PaginaMatrimonio and the Tomo and Acta
                ' references.
                Return Me.paginaField
            End Get
            Set
                Me.paginaField = value
                Me.RaisePropertyChanged("Pagina")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=106)>  _
        Public Property PaginaDefuncion() As String
            Get
                Return Me.paginaDefuncionField
            End Get
            Set
                Me.paginaDefuncionField = value
                Me.RaisePropertyChanged("PaginaDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=107)>  _
        Public Property PaginaMatrimonio() As String
            Get
                Return Me.paginaMatrimonioField
            End Get
            Set
                Me.paginaMatrimonioField = value
                Me.RaisePropertyChanged("PaginaMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=108)>  _
        Public Property PaisDomicilio() As String
            Get
                Return Me.paisDomicilioField
            End Get
            Set
                Me.paisDomicilioField = value
                ' Nothing cascades between place levels. Changing PaisDomicilio leaves
                ' ProvinciaDomicilio, CantonDomicilio and ParroquiaDomicilio, and their codes,
                ' exactly as they were, so a screen that changes the country must clear or reset
                ' the lower levels itself.
                Me.RaisePropertyChanged("PaisDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=109)>  _
        Public Property PaisFallecimiento() As String
            Get
                Return Me.paisFallecimientoField
            End Get
            Set
                Me.paisFallecimientoField = value
                Me.RaisePropertyChanged("PaisFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=110)>  _
        Public Property PaisInscripcion() As String
            Get
                Return Me.paisInscripcionField
            End Get
            Set
                Me.paisInscripcionField = value
                Me.RaisePropertyChanged("PaisInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=111)>  _
        Public Property PaisInscripcionDefuncion() As String
            Get
                Return Me.paisInscripcionDefuncionField
            End Get
            Set
                Me.paisInscripcionDefuncionField = value
                Me.RaisePropertyChanged("PaisInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=112)>  _
        Public Property PaisInscripcionGenero() As String
            Get
                Return Me.paisInscripcionGeneroField
            End Get
            Set
                Me.paisInscripcionGeneroField = value
                Me.RaisePropertyChanged("PaisInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=113)>  _
        Public Property PaisMatrimonio() As String
            Get
                Return Me.paisMatrimonioField
            End Get
            Set
                Me.paisMatrimonioField = value
                Me.RaisePropertyChanged("PaisMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=114)>  _
        Public Property PaisNacimiento() As String
            Get
                Return Me.paisNacimientoField
            End Get
            Set
                Me.paisNacimientoField = value
                Me.RaisePropertyChanged("PaisNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=115)>  _
        Public Property ParroquiaDomicilio() As String
            Get
                Return Me.parroquiaDomicilioField
            End Get
            Set
                Me.parroquiaDomicilioField = value
                Me.RaisePropertyChanged("ParroquiaDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=116)>  _
        Public Property ParroquiaFallecimiento() As String
            Get
                Return Me.parroquiaFallecimientoField
            End Get
            Set
                Me.parroquiaFallecimientoField = value
                Me.RaisePropertyChanged("ParroquiaFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=117)>  _
        Public Property ParroquiaInscripcion() As String
            Get
                Return Me.parroquiaInscripcionField
            End Get
            Set
                Me.parroquiaInscripcionField = value
                Me.RaisePropertyChanged("ParroquiaInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=118)>  _
        Public Property ParroquiaInscripcionDefuncion() As String
            Get
                Return Me.parroquiaInscripcionDefuncionField
            End Get
            Set
                Me.parroquiaInscripcionDefuncionField = value
                ' The InscripcionDefuncion group has nine elements: Canton, Pais, Parroquia and
                ' Provincia texts at Orders 9, 111, 118 and 126, their codes at 19, 43, 50 and 58,
                ' and FechaInscripcionDefuncion at 73. It has no Lugar member of its own.
                Me.RaisePropertyChanged("ParroquiaInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=119)>  _
        Public Property ParroquiaInscripcionGenero() As String
            Get
                Return Me.parroquiaInscripcionGeneroField
            End Get
            Set
                Me.parroquiaInscripcionGeneroField = value
                ' The InscripcionGenero group is the fullest, with eleven elements: Canton, Lugar,
                ' Pais, Parroquia and Provincia texts at Orders 10, 88, 112, 119 and 127, their
                ' codes at 20, 34, 44, 51 and 59, and FechaInscripcionGenero at 74.
                Me.RaisePropertyChanged("ParroquiaInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=120)>  _
        Public Property ParroquiaMatrimonio() As String
            Get
                Return Me.parroquiaMatrimonioField
            End Get
            Set
                Me.parroquiaMatrimonioField = value
                Me.RaisePropertyChanged("ParroquiaMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=121)>  _
        Public Property ParroquiaNacimiento() As String
            Get
                Return Me.parroquiaNacimientoField
            End Get
            Set
                Me.parroquiaNacimientoField = value
                Me.RaisePropertyChanged("ParroquiaNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=122)>  _
        Public Property Profesion() As String
            Get
                ' Profesion at 122 and CodigoProfesion at 54 are stored separately. Setting the
                ' text leaves the code as it was, and the reverse.
                Return Me.profesionField
            End Get
            Set
                Me.profesionField = value
                Me.RaisePropertyChanged("Profesion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=123)>  _
        Public Property ProvinciaDomicilio() As String
            Get
                Return Me.provinciaDomicilioField
            End Get
            Set
                Me.provinciaDomicilioField = value
                Me.RaisePropertyChanged("ProvinciaDomicilio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=124)>  _
        Public Property ProvinciaFallecimiento() As String
            Get
                Return Me.provinciaFallecimientoField
            End Get
            Set
                Me.provinciaFallecimientoField = value
                Me.RaisePropertyChanged("ProvinciaFallecimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=125)>  _
        Public Property ProvinciaInscripcion() As String
            Get
                Return Me.provinciaInscripcionField
            End Get
            Set
                Me.provinciaInscripcionField = value
                Me.RaisePropertyChanged("ProvinciaInscripcion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=126)>  _
        Public Property ProvinciaInscripcionDefuncion() As String
            Get
                Return Me.provinciaInscripcionDefuncionField
            End Get
            Set
                Me.provinciaInscripcionDefuncionField = value
                Me.RaisePropertyChanged("ProvinciaInscripcionDefuncion")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=127)>  _
        Public Property ProvinciaInscripcionGenero() As String
            Get
                Return Me.provinciaInscripcionGeneroField
            End Get
            Set
                Me.provinciaInscripcionGeneroField = value
                Me.RaisePropertyChanged("ProvinciaInscripcionGenero")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=128)>  _
        Public Property ProvinciaMatrimonio() As String
            Get
                Return Me.provinciaMatrimonioField
            End Get
            Set
                Me.provinciaMatrimonioField = value
                Me.RaisePropertyChanged("ProvinciaMatrimonio")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=129)>  _
        Public Property ProvinciaNacimiento() As String
            Get
                Return Me.provinciaNacimientoField
            End Get
            Set
                Me.provinciaNacimientoField = value
                Me.RaisePropertyChanged("ProvinciaNacimiento")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=130)>  _
        Public Property Sexo() As String
            Get
                Return Me.sexoField
            End Get
            Set
                Me.sexoField = value
                Me.RaisePropertyChanged("Sexo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=131)>  _
        Public Property TipoCedula() As String
            Get
                Return Me.tipoCedulaField
            End Get
            Set
                Me.tipoCedulaField = value
                Me.RaisePropertyChanged("TipoCedula")
            End Set
        End Property
        
        ''' <summary>
        ''' Tomo, Pagina and Acta form one set of registry references. TomoDefuncion,
        ''' PaginaDefuncion and ActaDefuncion form another, and the Matrimonio trio a third. All are
        ''' text, so references with leading zeros keep them. Each is set and notified on its own.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=132)>  _
        Public Property Tomo() As String
            Get
                Return Me.tomoField
            End Get
            Set
                Me.tomoField = value
                Me.RaisePropertyChanged("Tomo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=133)>  _
        Public Property TomoDefuncion() As String
            Get
                Return Me.tomoDefuncionField
            End Get
            Set
                Me.tomoDefuncionField = value
                Me.RaisePropertyChanged("TomoDefuncion")
            End Set
        End Property
        
        ''' <summary>
        ''' TomoMatrimonio holds the highest Order, 134. A property appended after it takes 135,
        ''' which keeps every existing element in the same position on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=134)>  _
        Public Property TomoMatrimonio() As String
            Get
                ' XmlSerializer skips, without error, any incoming element whose name matches no
                ' property. A new element added by the service is therefore silently dropped until
                ' a property with that name and an Order is added here.
                Return Me.tomoMatrimonioField
            End Get
            Set
                ' Deleting a property leaves every other Order number as written. The gap is
                ' allowed, because Order only ranks members, so the remaining elements keep their
                ' relative sequence. The deleted element is no longer written, and an incoming
                ' element of that name is skipped like any unknown one.
                Me.tomoMatrimonioField = value
                ' A derived class can call RaisePropertyChanged with Nothing or an empty string.
                ' By the PropertyChangedEventArgs convention, that means every property changed
                ' and refreshes all bound controls at once. None of the setters here use that
                ' form, so each assignment refreshes only the controls bound to its own name.
                Me.RaisePropertyChanged("TomoMatrimonio")
            End Set
        End Property
        
        ''' <summary>
        ''' Implements INotifyPropertyChanged, which is what lets Windows Forms data binding update
        ''' bound controls when a setter runs. Only setters raise it. Changing the contents of the
        ''' Firma or Fotografia arrays in place does not.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter ends here, and nothing compares the new value with the old, so assigning
        ''' the same value again still raises PropertyChanged and bound controls refresh each time.
        ''' The name passed in must match the property name exactly, case included. A binding that
        ''' listens for "Acta" ignores a notice sent as "acta", and nothing here checks the name
        ''' against the real properties. Handlers run synchronously on whatever thread made the
        ''' assignment. If a record is filled on a worker thread while Windows Forms controls are
        ''' bound to it, those handlers run off the UI thread. RaiseEvent does nothing when no
        ''' handler is attached, so a record with no listeners needs no null check. Being Protected,
        ''' a derived class can raise notices for names of its own through this same path.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is built on every call, carrying only the property
            ' name. It does not carry the old or new value, so a handler that needs the value
            ' reads it back from the sender.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
