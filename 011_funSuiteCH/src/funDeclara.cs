/*
 * Keeps process-wide values shared by the suite: a colour palette, a private font collection, two
 * directory file objects and an initialisation flag. cargaVariables fills them and sets the flag.
 * It must run before any clsConfiguracion is created, because that class copies aMisColores.
 */
using funGene;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing.Printing;
using System.Drawing.Text;
using System.Drawing.Design;
using System.Reflection;

namespace funSuiteCH
{
    [StandardModule()]
    public sealed class funDeclara
    {
        /// <summary>
        /// One extra INI entry, given as section, key and value, which clsConfiguracion writes and
        /// reads alongside its fixed keys.
        /// </summary>
        public struct OtraPropiedad
        {
            public string Cabecera;
            public string Variable;
            public string Valor;
        }

        public static Color[] aMisColores;
                                
		/// <summary>
		/// Set only by cargaVariables and exposed read-only through EstoyIniciada.
		/// </summary>
		static bool bEstoyIniciado=false;

        public static string idiomaSuite="es-ES";

        public static PrivateFontCollection _misFuentes = new PrivateFontCollection();
        public static funGene.clsArchivo oDirMisSapos = new clsArchivo();
        public static funGene.clsArchivo oDirTrasero = new clsArchivo();

        /// <summary>
        /// Posicion de separador por defecto de MECENA, ya que el archivo de configuracion me tiene que valer
        /// </summary>
        public static int wMecena = 243;                //Posicion separador del split en Mecena
        public static int wMeColB = 0xFC0000;
        public static int wMeColF = 0xFB795F;

		public static bool EstoyIniciada
		{
			get {return bEstoyIniciado;}
		}
        /// <summary>
        /// Loads the font again on every call and replaces the shared _misFuentes with the new
        /// collection.
        /// </summary>
        public static PrivateFontCollection MisFuentes()
        {
            string[] wLasFuentes = { "Ciclo_Hídrico 01.ttf" };
            _misFuentes = funGene.funMisce.getFont(wLasFuentes, Assembly.GetExecutingAssembly());
            return _misFuentes;
        }

        public static void cargaVariables()
        {
            int[] aMisColoresTrans;

            #region Fuentes
            string[] wLasFuentes={"Ciclo_Hídrico 01.ttf"};
            _misFuentes = funGene.funMisce.getFont(wLasFuentes, Assembly.GetExecutingAssembly());
            #endregion

            // The table has 64 entries, so aMisColores and every new clsConfiguracion palette have
            // 64 colours; FromOle reads each integer as an OLE colour.
            aMisColoresTrans=new int[]{0xffffff, 0xc0c0ff, 0xc0e0ff, 0xe0ffff, 0xc0ffc0, 0xffffc0, 0xffc0c0, 0xffc0ff, 0xe0e0e0, 0x8080ff, 0x80c0ff, 0x80ffff, 0x80ff80, 0xffff80, 0xff8080, 0xff80ff, 0xc0c0c0, 0xff, 0x80ff, 0xffff, 0xff00, 0xffff00, 0xff0000, 0xff00ff, 0x808080, 0xc0, 0x40c0, 0xc0c0, 0xc000, 0xc0c000, 0xc00000, 0xc000c0, 0x404040, 0x80, 0x4080, 0x8080, 0x8000, 0x808000, 0x800000, 0x800080, 0x0, 0x40, 0x404080, 0x4040, 0x4000, 0x404000, 0x400000, 0x400040, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff, 0xffffff};
            
            aMisColores=new Color[aMisColoresTrans.Length];
            for (int i=0; i<=aMisColores.Length-1; i++)
            {
                aMisColores[i]=ColorTranslator.FromOle(aMisColoresTrans[i]);
            }
            
            // Both directory objects are filled from CompruebaRegistro, one key name each, before
            // the flag is set.
            oDirMisSapos.NombreCompleto=funGene.funMisce.CompruebaRegistro("MisSapos");
            oDirTrasero.NombreCompleto=funGene.funMisce.CompruebaRegistro( "Trasero");

			bEstoyIniciado=true;
		}
	}
}
