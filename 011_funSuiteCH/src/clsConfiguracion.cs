/*
 * Holds the application's connection and colour settings and moves them between memory, a
 * database-connection object and an INI file. A new instance first takes defaults from
 * iniciaClase, including a copy of the shared palette in funDeclara.aMisColores, so
 * funDeclara.cargaVariables must have filled that palette first. The file constructor then reads
 * the given INI file through ficheroLee, which calls CompruebaIni to create the file from the
 * current values when it is not found, then reads each key back. ficheroEscribe takes the same
 * path but writes each key. On success ficheroLee keeps a copy of the file it read, and the
 * parameterless forms of both methods use that copy.
 */
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using funGene;
using funSuiteCH.My;
using System.Drawing;
using System.Collections;

namespace funSuiteCH
{
    [Serializable()]
    public class clsConfiguracion
    {
        //Este es el archivo de configuracion
        funGene.clsArchivo _miArchivo;

		//Esta es la informacion propia de la generacion
		string sSQL;
		/// <summary>
		/// sSQL, sAuto and sSeguWn keep the flags as the text "1" or "0", as stored in the INI
		/// file; the bool properties below translate them.
		/// </summary>
		string sAuto;

		public string wServer;
		public string wDatOri;
		public string wUsuSQL;
		public string wPasSQL;
		string sSeguWn;
		public string wAccess;
		public string wUsuMDB;
		public string wPasMDB;
        public bool ConexSQL
        {
            get
            {
                // Only the exact text "1" counts as true; "0", " 1" or any other text read from
                // the file gives false.
                if (Strings.StrComp( sSQL, "1", CompareMethod.Binary) == 0)
                    return true;
                else
                    return false;
            }
            set
            {
                if (value == true)
                    sSQL = "1";
                else
                    sSQL = "0";
            }
        }
        public bool ConexAuto            
        {
            get
            {
                if (Strings.StrComp(sAuto, "1", CompareMethod.Binary) == 0)
                    return true;
                else
                    return false;
            }
            set
            {
                if (value == true)
                    sAuto = "1";
                else
                    sAuto = "0";
            }
        }
        public bool SeguridadWin
        {
            get
            {
                if (Strings.StrComp (sSeguWn, "1", CompareMethod.Binary) == 0)
                    return true;
                else
                    return false;
            }
            set
            {
                if (value==true)
                    sSeguWn = "1";
                else
                    sSeguWn = "0";
            }
        }

        /// <summary>
        /// numColores follows aMisColoresApli.Length after defaults, copies and writes, while
        /// ficheroLee sets it from the file's Numero key and resizes the array to match.
        /// </summary>
        public int numColores;
		public Color[] aMisColoresApli;
        /// <summary>
        /// Holds boxed funDeclara.OtraPropiedad structs, each read and written as one extra INI
        /// key.
        /// </summary>
        ArrayList _propiedades;	//Array donde puedo guardar diferentes tipos de propiedades
        public string wAccessDef;
		
        //El constructor																
        public clsConfiguracion()
        {
            // iniciaClase assigns wAccessDef again, so the value set there is the one that
            // remains.
            wAccessDef = "BDA.mdb";
            iniciaClase();
        }

        /// <summary>
        /// Chaining to this() loads all defaults first, so any key the file lacks keeps its
        /// default. With an empty file name, the default file from iniciaClase stays in use. A
        /// non-empty otrasPropiedades list is kept by reference rather than copied, so the caller's
        /// list receives the values read.
        /// </summary>
        public clsConfiguracion(funGene.clsArchivo oArchivoIni, ArrayList otrasPropiedades = null):this()																
		{
			if (Strings.StrComp(oArchivoIni.NombreCompleto, "", CompareMethod.Binary) != 0)
			{   _miArchivo=oArchivoIni.clonaClase();}
            if (otrasPropiedades!=null && otrasPropiedades.Count > 0)
            {_propiedades = otrasPropiedades;}
			ficheroLee();
		}
		
		/// <summary>
		/// Builds a default instance and overwrites it through copiaClase, so the copy gets its own
		/// file object, colour array and property list.
		/// </summary>
		public clsConfiguracion clonaClase()
		{
			clsConfiguracion objCopiaClase = new clsConfiguracion();
			
			objCopiaClase.copiaClase(this);
			return objCopiaClase;
		}
		
		public void copiaClase(clsConfiguracion oClaseOri)
		{
            // Needs oClaseOri._miArchivo and oClaseOri.aMisColoresApli to be non-null; a null in
            // either throws here or below.
            _miArchivo = oClaseOri._miArchivo.clonaClase();
            this.sSQL = oClaseOri.sSQL;
            this.sAuto = oClaseOri.sAuto ;
            this.wServer = oClaseOri.wServer;
            this.wDatOri = oClaseOri.wDatOri;
            this.wUsuSQL = oClaseOri.wUsuSQL;
            this.wPasSQL = oClaseOri.wPasSQL;
            this.sSeguWn = oClaseOri.sSeguWn;
            this.wAccess = oClaseOri.wAccess;
            this.wUsuMDB = oClaseOri.wUsuMDB;
            this.wPasMDB = oClaseOri.wPasMDB;

			numColores=oClaseOri.aMisColoresApli.Length;
			aMisColoresApli=new Color[numColores];
			for (int i=0; i<=numColores-1; i++)
			{aMisColoresApli[i]=oClaseOri.aMisColoresApli[i];}

            // The list object stays this instance's own. The loop unboxes each struct and Add
            // boxes it again, so the two lists hold separate entries.
            _propiedades.Clear();
            foreach (funDeclara.OtraPropiedad oOtraPropiedad in oClaseOri._propiedades)
            {
                _propiedades.Add(oOtraPropiedad);
            }
		}
		
		protected void iniciaClase()
		{
			_miArchivo=new funGene.clsArchivo( "C:\\Aplicacion.ini", "", "", "");
			this.sSQL="0";
			this.sAuto="0" ;
			this.wServer="Servdatos";
			this.wDatOri="BDAServer";
			this.wUsuSQL="sa";
			this.wPasSQL="";
			this.sSeguWn="0";
			this.wAccessDef="BDATrasero.mdb";
            this.wAccess = this.wAccessDef;
			this.wUsuMDB="admin";
			this.wPasMDB="";

			// Reads the shared palette, so funDeclara.cargaVariables must already have run; with
			// the 64-entry table there, numColores starts at 64.
			numColores=funDeclara.aMisColores.Length;
			aMisColoresApli=new Color[numColores];
			for (int i=0; i<=numColores-1; i++)
			{aMisColoresApli[i]=funDeclara.aMisColores[i];}

			// A fresh empty list means extra properties exist only when a caller adds them or
			// passes them to the file constructor.
			this._propiedades = new ArrayList();
		}
		

		/// <summary>
		/// Returns true when the file already exists or has just been created. It returns false
		/// only if an exception is thrown, which is recorded in the Visual Basic project error
		/// state and then cleared.
		/// </summary>
		private bool CompruebaIni(ref string sArchi)
		{
			
			bool CompruebaIni=false;
            ProjectData.ClearProjectError();

			try
			{
				CompruebaIni=false;
				// An empty result from buscaDir is taken to mean the file does not exist. Only
				// then is a complete INI text built from the current field values and written in
				// one call.
				if (Strings.StrComp(funGene.funGene.buscaDir( sArchi, Microsoft.VisualBasic.FileAttribute.Normal), "", CompareMethod.Binary) == 0)
				{
					string CNTIni;
					CNTIni="[Parametros]\r\n"
						+"SQL =         "+this.sSQL+"\r\n"
						+"Automatico =  "+this.sAuto+"\r\n"
						+"\r\n"
						+"[Desde_SQL]\r\n"
						+"Servidor =  "+this.wServer+"\r\n"
						+"BaseDatos = "+this.wDatOri+"\r\n"
						+"Usuario =   "+this.wUsuSQL+"\r\n"
						+"PassWord =  "+this.wPasSQL+"\r\n"
						+"SeguridadWin = 0\r\n"
						+"\r\n"
						+"[Desde_Access]\r\n"
						+"MDB =        "+this.wAccess+"\r\n"
						+"Usuario =    "+this.wUsuMDB+"\r\n"
						+"PassWord =   "+this.wPasMDB+"\r\n"
						+"\r\n"
						+"[Colores]\r\n"
						+"Numero = "+this.numColores+"\r\n";
					// Each colour is stored as its ToArgb integer. An opaque colour has alpha 255
					// in the top byte, so the number written is negative, and ficheroLee turns it
					// back with Color.FromArgb.
					for (int tc=0; tc<=this.numColores-1; tc++)
					{
						CNTIni=CNTIni+"Color_"+tc+" = "+aMisColoresApli[tc].ToArgb()+"\r\n";						
					}
					CNTIni=CNTIni+"\r\n";
					funGene.funGene.CreaFichIni( ref sArchi, ref CNTIni);
				}
				CompruebaIni=true;
			}
			
			catch ( Exception e )
			{
                ProjectData.SetProjectError(e);
                ProjectData.ClearProjectError();
			}
			
			return CompruebaIni;
		}
		
		/// <summary>
		/// Copies a clsConexBD into the fields. The three flags go through their properties and so
		/// are stored as "1" or "0", and only the full name of FicheroMDB is kept.
		/// </summary>
		public bool conexionMete(funGene.clsConexBD laConexionBD)
		{
            this.ConexAuto = laConexionBD.ConexionAuto;
            this.ConexSQL = laConexionBD.SoySQL;

            this.wServer = laConexionBD.ServidorBD;
            this.wDatOri =laConexionBD.NombreBD;
            this.SeguridadWin = laConexionBD.SeguridadWindows;
            this.wUsuSQL = laConexionBD.UsuarioSQL;
            this.wPasSQL = laConexionBD.ContraseñaSQL;
            this.wAccess = laConexionBD.FicheroMDB.NombreCompleto;
            this.wUsuMDB = laConexionBD.UsuarioAccess;
            this.wPasMDB = laConexionBD.ContraseñaAccess;

			return false;
		}
		
		/// <summary>
		/// Does the reverse of conexionMete: it fills a new clsConexBD from the fields, with a new
		/// clsArchivo made from the wAccess path.
		/// </summary>
		public funGene.clsConexBD conexionSaca()
		{
			funGene.clsConexBD laConexionBD=new funGene.clsConexBD();

			laConexionBD.ConexionAuto=this.ConexAuto;
			laConexionBD.SoySQL=this.ConexSQL;
            laConexionBD.ServidorBD = this.wServer;
            laConexionBD.NombreBD = this.wDatOri;
            laConexionBD.SeguridadWindows = this.SeguridadWin;
            laConexionBD.UsuarioSQL = this.wUsuSQL;
            laConexionBD.ContraseñaSQL = this.wPasSQL;
            laConexionBD.FicheroMDB = new funGene.clsArchivo(wAccess, "", "", "");
            laConexionBD.UsuarioAccess = this.wUsuMDB;
            laConexionBD.ContraseñaAccess = this.wPasMDB;

			return laConexionBD;
		}
		
		/// <summary>
		/// Writes to the remembered file; when its name is empty, nothing is written and false is
		/// returned.
		/// </summary>
		public bool ficheroEscribe()
		{
			if (Strings.StrComp(this._miArchivo.NombreCompleto, "", CompareMethod.Binary) != 0)
			{
				return ficheroEscribe(_miArchivo);
			}
			else
			{return false;}
		}

		/// <summary>
		/// Writes each key separately with MeteFichIni once CompruebaIni has made sure the file
		/// exists, and returns false only when CompruebaIni fails. There is no try block here, so
		/// an exception from MeteFichIni reaches the caller.
		/// </summary>
		public bool ficheroEscribe(funGene.clsArchivo eseArchivo)
		{
			bool ficheroEscribe = false;
            int i;
			string sArchi;

			sArchi=eseArchivo.NombreCompleto;

			if (CompruebaIni( ref sArchi))
			{
				string indNSec;
				string indVar;
				string wCampo;

				indNSec="Parametros";
				indVar="SQL";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.sSQL);

				indNSec="Parametros";
				indVar="Automatico";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.sAuto);

				indNSec="Desde_SQL";
				indVar="Servidor";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wServer);

				indNSec="Desde_SQL";
				indVar="BaseDatos";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wDatOri);

				indNSec="Desde_SQL";
				indVar="Usuario";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wUsuSQL);

				indNSec="Desde_SQL";
				indVar="PassWord";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wPasSQL);

				indNSec="Desde_SQL";
				indVar="SeguridadWin";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.sSeguWn);

				indNSec="Desde_Access";
				indVar="MDB";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wAccess);

				indNSec="Desde_Access";
				indVar="Usuario";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wUsuMDB);

				indNSec="Desde_Access";
				indVar="PassWord";
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wPasMDB);

				numColores=aMisColoresApli.Length;
				indNSec="Colores";
				indVar="Numero";
				// Conversion.Str puts a leading space before a non-negative number, so 64 becomes
				// " 64" and Trim leaves "64" for the file.
				wCampo=Conversion.Str(numColores).Trim();
				funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref wCampo);

				for (i=0; i<=numColores-1; i++)
				{
					indNSec="Colores";
					indVar="Color_"+i;
					wCampo=Conversion.Str(aMisColoresApli[i].ToArgb()).Trim();
					funGene.funGene.MeteFichIni( ref sArchi, ref indNSec, ref indVar, ref wCampo);
				}
				if (_propiedades != null && _propiedades.Count>0)
				{
					funDeclara.OtraPropiedad oOtraPropiedad;
                    // The loop variable is a copy of each boxed struct, and nothing is stored back
                    // into the list.
                    foreach (funDeclara.OtraPropiedad oOtraPropiedad_loopVariable in _propiedades)
                    {
                        oOtraPropiedad = oOtraPropiedad_loopVariable;
                        funGene.funGene.MeteFichIni(ref sArchi, ref oOtraPropiedad.Cabecera, ref oOtraPropiedad.Variable, ref oOtraPropiedad.Valor);
                    }
				}
				ficheroEscribe = true;
			}
			
			return ficheroEscribe;
		}

		/// <summary>
		/// Reads from the remembered file; when its name is empty, nothing is read and false is
		/// returned.
		/// </summary>
		public bool ficheroLee()
		{
			if (Strings.StrComp(this._miArchivo.NombreCompleto, "", CompareMethod.Binary) != 0)
			{
				return ficheroLee(_miArchivo);
			}
			else
			{return false;}
		}


		/// <summary>
		/// Reads each key with SacaFichIni, passing the current field value along with section and
		/// key, and stores the returned text in the field. Fields already read keep their new
		/// values even if a later step throws.
		/// </summary>
		public bool ficheroLee(funGene.clsArchivo eseArchivo)
		{
            int i;
			string sArchi=eseArchivo.NombreCompleto;
			
			if (CompruebaIni( ref sArchi))
			{
				funDeclara.OtraPropiedad oOtraPropiedad;

                try
				{
					string indNSec;
					string indVar;
					string wCampo;

					indNSec="Parametros";
					indVar="SQL";
					this.sSQL=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.sSQL);

					indNSec="Parametros";
					indVar="Automatico";
					this.sAuto=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.sAuto);

					indNSec="Desde_SQL";
					indVar="Servidor";
					this.wServer=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wServer);

					indNSec="Desde_SQL";
					indVar="BaseDatos";
					this.wDatOri=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wDatOri);

					indNSec="Desde_SQL";
					indVar="Usuario";
					this.wUsuSQL=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wUsuSQL);

					indNSec="Desde_SQL";
					indVar="PassWord";
					this.wPasSQL=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wPasSQL);

					indNSec="Desde_SQL";
					indVar="SeguridadWin";
					this.sSeguWn=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.sSeguWn);

					indNSec="Desde_Access";
					indVar="MDB";
					this.wAccess=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wAccess);

					indNSec="Desde_Access";
					indVar="Usuario";
					this.wUsuMDB=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wUsuMDB);

					indNSec="Desde_Access";
					indVar="PassWord";
					this.wPasMDB=funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref this.wPasMDB);

					indNSec="Colores";
					indVar="Numero";
					wCampo=Conversion.Str(this.numColores).Trim();
					// Conversions.ToInteger throws on text that is not a number, which ends the
					// read through the catch below with false.
					this.numColores=Conversions.ToInteger(funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref wCampo));
					// CopyArray keeps the existing colours in the new array up to its length:
					// going from 64 to 3 keeps the first three, and going from 3 to 5 adds two
					// empty colours. Each kept colour is then passed to SacaFichIni as the current
					// value for its key.
					aMisColoresApli=(Color[])Utils.CopyArray(aMisColoresApli, new Color[numColores]);
					for (i=0; i<=numColores-1; i++)
					{
						indNSec="Colores";
						indVar="Color_"+i;
						wCampo=Conversion.Str(aMisColoresApli[i].ToArgb()).Trim();
						aMisColoresApli[i]=Color.FromArgb(Conversions.ToInteger(funGene.funGene.SacaFichIni( ref sArchi, ref indNSec, ref indVar, ref wCampo)));
					}

					if (_propiedades != null && _propiedades.Count>0)
					{
                        for (int j = 0; j < _propiedades.Count; j++)
                        {
                            // Entries are boxed structs, so each is unboxed into a local, updated
                            // and written back at index j; changing only the local would leave the
                            // list unchanged.
                            oOtraPropiedad = (funDeclara.OtraPropiedad)_propiedades[j];
                            oOtraPropiedad.Valor = funGene.funGene.SacaFichIni(ref sArchi, ref oOtraPropiedad.Cabecera, ref oOtraPropiedad.Variable, ref oOtraPropiedad.Valor);
                            _propiedades[j] = oOtraPropiedad;
                        }
					}

					// Only a successful read replaces the remembered file, so the parameterless
					// ficheroLee and ficheroEscribe then use this one.
					_miArchivo=eseArchivo.clonaClase();
					return true;					
				}
				
				catch ( Exception e )
				{
                    ProjectData.SetProjectError(e);
                    ProjectData.ClearProjectError();
				}
			}
			return false;
		}

        /// <summary>
        /// Returns the internal list itself, so any change the caller makes to it is what the file
        /// methods write and read.
        /// </summary>
        public ArrayList Propiedades()
        {
            return _propiedades;
        }

        /// <summary>
        /// ArrayList accepts duplicates, so adding the same section and key twice writes that key
        /// twice.
        /// </summary>
        public bool Propiedades_Add(funDeclara.OtraPropiedad esaPropiedad)
        {
            _propiedades.Add(esaPropiedad);
            return true;
        }
		
        public int Propiedades_Count()
        {
            return _propiedades.Count;
        }

        /// <summary>
        /// ArrayList.Remove drops the first entry equal to the argument, comparing the struct's
        /// three fields, and the result is true whether or not one was found.
        /// </summary>
        public bool Propiedades_Remove(funDeclara.OtraPropiedad esaPropiedad)
        {
            _propiedades.Remove(esaPropiedad);
            return true;
        }		
	}
}
