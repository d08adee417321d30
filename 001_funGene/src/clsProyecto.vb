' Base for serializable project documents that implement IConArchivo by keeping a clsArchivo.
' Description, date, filter and name pass straight through to that object, while the change flag,
' identifier, creation date, notes and assembly live in the project itself. The constructor runs
' iniciaClase to set defaults, and subclasses supply cloning, reading, writing, saving and the
' close check. copiaClase copies another project's state, cloning its clsArchivo.
Imports System
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports funDeclara

<Serializable()> _
Public MustInherit Class clsProyecto : Implements IConArchivo

	'------------------------------------------------------------------------------
	' Variables protegidas
	'------------------------------------------------------------------------------
	Protected _miArchivo As clsArchivo
	Protected _fechaCreacion As Date
	Protected numID As Integer
   ''' <summary>
   ''' Backs HayCambios; iniciaClase sets it to False.
   ''' </summary>
   Protected bCambiaProyecto As Boolean
   Protected eseExe As Assembly
   Protected sObserva As String

#Region "metodos publicos"
   Public MustOverride Function clonaClase() As clsProyecto

   Public MustOverride Function ficheroEscribe(ByVal eseArchivo As clsArchivo) As Boolean
   Public MustOverride Function ficheroLee(ByVal eseArchivo As clsArchivo) As Boolean
   Public MustOverride Function guardar() As Boolean Implements IConArchivo.guardar

   Public MustOverride Function sePuedeCerrar() As Boolean Implements IConArchivo.sePuedeCerrar

#End Region


#Region "propiedades Publicas"

   ''' <summary>
   ''' The setter stores a clone, so later changes to the caller's object do not reach the project,
   ''' while the getter hands out the project's own instance.
   ''' </summary>
   Public Property Archivo() As clsArchivo Implements IConArchivo.Archivo
      Get
         Archivo = _miArchivo
      End Get
      Set(ByVal value As clsArchivo)
         _miArchivo = value.clonaClase
      End Set
   End Property
   ''' <summary>
   ''' These pass-through members need _miArchivo to be set, which iniciaClase ensures.
   ''' </summary>
   Public Property Descripcion() As String Implements IConArchivo.Descripcion
      Get
         Descripcion = _miArchivo.Descripcion
      End Get
      Set(ByVal Value As String)
         _miArchivo.Descripcion = Value
      End Set
   End Property
   Public Property Fecha() As Date Implements IConArchivo.Fecha
      Get
         Fecha = _miArchivo.Fecha
      End Get
      Set(ByVal Value As Date)
         _miArchivo.Fecha = Value
      End Set
   End Property
	Public Property Filtro() As String Implements IConArchivo.Filtro
		Get
         Filtro = _miArchivo.Filtro
		End Get
		Set(ByVal value As String)
         _miArchivo.Filtro = value
      End Set
	End Property

	''' <summary>
	''' XmlSerializer skips this flag, so a loaded project keeps the value set in iniciaClase.
	''' </summary>
	<XmlIgnore()> _
	Public Overridable Property HayCambios() As Boolean Implements IConArchivo.HayCambios
		Get
			HayCambios = bCambiaProyecto
		End Get
		Set(ByVal value As Boolean)
			bCambiaProyecto = value
		End Set
	End Property
	Public Property IDE() As Integer Implements IConArchivo.IDE
		Get
			IDE = numID
		End Get
		Set(ByVal value As Integer)
			numID = value
		End Set
	End Property
	''' <summary>
	''' A blank or all-space name is ignored and keeps the previous one.
	''' </summary>
	Public Property Nombre() As String Implements IConArchivo.Nombre
		Get
         Nombre = _miArchivo.Nombre
      End Get
      Set(ByVal value As String)
         If value.Trim.Length > 0 Then _miArchivo.Nombre = value
		End Set
	End Property
   Public ReadOnly Property EnsambladoProyecto() As Assembly
      Get
         EnsambladoProyecto = eseExe
      End Get
   End Property

   Public Property FechaCreacion() As Date
		Get
         FechaCreacion = _fechaCreacion
      End Get
      Set(ByVal value As Date)
         _fechaCreacion = value
      End Set
   End Property
	Public Property Observaciones() As String
		Get
			Observaciones = sObserva
		End Get
		Set(ByVal value As String)
			sObserva = value
		End Set
	End Property

   ''' <summary>
   ''' Builds "major.minor" from the file version of the assembly stored in eseExe, for example 2.1.
   ''' </summary>
   Public Overridable ReadOnly Property Version() As String
      Get
         Dim sEnsambladoProyecto As String = eseExe.Location
         Dim sVersion As String = _
            CStr(FileVersionInfo.GetVersionInfo(sEnsambladoProyecto).FileMajorPart) _
            & "." _
            & CStr(FileVersionInfo.GetVersionInfo(sEnsambladoProyecto).FileMinorPart)
         Return sVersion
      End Get
   End Property
#End Region

	Public Sub New()
		MyBase.New()
		Call Me.iniciaClase()
	End Sub
   ''' <summary>
   ''' The clsArchivo is cloned, but the assembly reference is shared with the source.
   ''' </summary>
   Public Sub copiaClase(ByVal oClaseOri As clsProyecto, ByVal bClonaDatos As Boolean)
      _miArchivo = oClaseOri._miArchivo.clonaClase

		_fechaCreacion = oClaseOri._fechaCreacion
      numID = oClaseOri.numID
      eseExe = oClaseOri.eseExe
      sObserva = oClaseOri.sObserva
      bCambiaProyecto = oClaseOri.bCambiaProyecto
	End Sub

   Protected Sub iniciaClase()
      _miArchivo = New clsArchivo
      _fechaCreacion = Now
      _miArchivo.Fecha = Now
      numID = 0
      ' GetExecutingAssembly runs here, so it gives the assembly that holds clsProyecto, even for
      ' subclasses from other assemblies.
      eseExe = Assembly.GetExecutingAssembly
      sObserva = ""
      bCambiaProyecto = False
   End Sub

   ''' <summary>
   ''' Writes to the project's current clsArchivo through the abstract overload.
   ''' </summary>
   Public Overridable Function ficheroEscribe() As Boolean
      Return Me.ficheroEscribe(Archivo)
   End Function
End Class
