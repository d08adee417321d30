' Interprets slug test measurements. It loads a test and its interpretation settings into
' module-level fields, then fits hydraulic parameters to the measured recovery curve or simulates
' the theoretical curve, and returns an RTF report string. IniParametros and LlamaCalculos both
' run CargaVari first, because the calculation routines read the shared fields (XX, YY, NDAT,
' TMAX, REW, RCA, KK, TT, SS, LE, CD, BB, FF, FIJO) instead of taking them as arguments. By
' interpretation mode, LlamaCalculos runs an exponential regression (Hvorslev, Bouwer), an
' iterative least-squares fit against a Bessel-integral or tabulated type curve (Cooper) or
' against a damped-oscillation curve (high conductivity), or a direct formula (Lefranc,
' Gilg-Gavard). Results, the corrected measurement series and the simulated curve are written back
' to the clsInterpretaSlug object; routines overwrite the shared fields as they run, so call order
' matters.
Imports funGene.funCadenas
Imports funGene.funExtensiones
Imports funGene.funMates

Public Module funCalculos
    ''' <summary>
    ''' Filled by CargaVari with the times of the useful measurements, each raw value divided by
    ''' 10^decimals, using 1-based indexing with index 0 unused. In simulation mode it is not
    ''' rebuilt and keeps whatever the last fitting load stored.
    ''' </summary>
    Private XX() As Single              'MATRIZ PARA GUARDAR LOS DATOS ENTRANTES EN TIEMPO  (m/s)
    ''' <summary>
    ''' Holds nNII − Nivel for each useful measurement, indexed like XX. The fitting branches of
    ''' ALTAC, COOPER and HVORSLEV_BOUWER divide it in place by H0, so after one fitting pass it is
    ''' dimensionless and needs a fresh CargaVari before another fit.
    ''' </summary>
    Private YY() As Single              'MATRIZ PARA GUARDAR LOS DATOS ENTRANTES EN ALTURAS (m)
    Private H As Single                 'NIVEL A PARTIR DEL TERRENO NATURAL PARA CUYA COTA SE CALCULA EL NIVEL DE REFERENCIA (m)
    Private H0 As Single                'NIVEL ABSOLUTO DEL AGUA AL COMIENZO DEL ENSAYO (m)
    Private RW As Single                'RADIO DEL TUBO PIEZOMETRICO (m)
    ''' <summary>
    ''' Set by efectoPiel in CargaVari. The high-conductivity branches of IniParametros and
    ''' LlamaCalculos then scale it by sqrt(1/KHKV), and that change lasts until the next CargaVari
    ''' reloads it.
    ''' </summary>
    Private REW As Single               'RADIO EFECTIVO INFLUENCIADO POR EL EFECTO DE LA PIEL (m)
    Private LI As Single                'LONGITUD DEL ELEMENTO FILTRANTE (m)
    Private LW As Single                'LONGITUD DE TUBERIA ENTRE LOS NIVELES H0 Y H (m)
    Private QQ As Single                'CAUDAL UTILIZADO EN LOS METODOS DE ALTO CONDUCTIVIDAD Y DE ABSORCION (m3/s)
    Private KHKV As Single              ' RELACION ENTRE PERMEABILIDADES HORIZONTAL Y VERTICAL (ADIMENSIONAL)
    ''' <summary>
    ''' When True, FACBR, FACGIL, FACHV and FACLEF each subtract 5.5·REW from the shape factor they
    ''' return.
    ''' </summary>
    Private REJT As Boolean             'VALOR CON EL QUE SE INDICA SI LA JUNTA DEL FILTRO SE CONTABILIZA AL ESTIMAR EL FACTOR 
    Private BOUWER As Boolean
    Private NUEMP As Single             'PORCENTAJE DE PENETRACION DEL FILTRO EN EL ESTRATO
    Private BB As Single                'ORDENADA EN EL ORIGEN EN LA GRAFICA DE LA SOLUCION DE HVORSLEV   M
    Private LE As Single                'LONGITUD DE LA COLUMNA DE AGUA FISICA REAL (m)
    ''' <summary>
    ''' Selects the formula in CALCD. True uses the LNRIRW approximation; False uses ln(x + sqrt(1 +
    ''' x²)), that is asinh(x), with x = LI/(2·REW).
    ''' </summary>
    Private LIBRE As Boolean
    ''' <summary>
    ''' Computed in CargaVari. It equals the casing radius RC, or for Bouwer a blend weighted by the
    ''' penetration fraction. The time-scale, damping and conductivity formulas in this module use
    ''' RCA².
    ''' </summary>
    Private RCA As Single               'RADIO DEL TUBO PIEZOMETRICO (m)
    ''' <summary>
    ''' Recomputed by CALCD whenever TEORAC runs. SIMAC reads the current value, so it must be set
    ''' beforehand. Values below 2, exactly 2 and above 2 select the oscillating, critical and
    ''' overdamped forms of the response.
    ''' </summary>
    Private CD As Single                'COEFICIENTE DE AMORTIGUAMIENTO PARA LOS ENSAYOS EN REGIMEN TRANSITORIO
    Private TT As Single                'TRANSMISIVIDAD OBTENIDA PARA EL METODO TEORICO EMPLEADO (m2/s)
    Private SS As Single                'COEFICIENTE DE ALMACENAMIENTO DEL TERRENO OBTENIDO CON EL METODO TEORICO EMPLEADO (ADIMENSIONAL)
    Private KK As Single                'CONDUCTIVIDAD  HIDRAULICA OBTENIDA PARA EL METODO EMPLEADO(m/s)
    ''' <summary>
    ''' The simulating paths of LlamaCalculos clamp it to 60..1,000,000 before drawing a curve, and
    ''' the final value is written back to esaInterpreta.TMAX.
    ''' </summary>
    Private TMAX As Integer             'ESTIMACION DEL DIVISOR DE TIEMPOS REQUERIDO PARA ESCALAR LA VARIABLE T1
    ''' <summary>
    ''' In CargaVari's fitting branch, the value left by the previous call decides the source: zero
    ''' or negative takes the measurement count, otherwise esaInterpreta.NCAM is used.
    ''' </summary>
    Private NCAM As Integer             'NUMERO DE PUNTOS DE MEDIDA UTILES DE LA SERIE REAL 
    ''' <summary>
    ''' Clamped to 1..6 in CargaVari. FACHV picks its formula from this value, and LlamaCalculos
    ''' copies it back to esaInterpreta.FF.
    ''' </summary>
    Private FF As Integer               'TIPO DE METODO UTILIZADO PARA ESTIMAR EL FACTOR DE FORMA EN EL METODO DEL HVORSLEV
    ''' <summary>
    ''' Loop bound for the curve, error and regression routines, which all index arrays 1..NDAT. In
    ''' fitting it is the count of useful measurements; in simulation it is the number of simulated
    ''' points.
    ''' </summary>
    Private NDAT As Integer             'NUMERO DE PUNTOS UTILIZADOS PARA DEFINIR LAS CURVAS TEORICAS Y LA LINEA DE MEDIDAS
    ''' <summary>
    ''' Only indices 1 and 2 are used. True marks a parameter as fixed, so the fitting loops skip
    ''' it. When both are True, ALTAC and COOPER take their simulation path instead of iterating.
    ''' </summary>
    Private FIJO() As Boolean = New Boolean(2) {}  ' it declares a 3-element array

#Region "TUBLES"
    '------------------------------------------------------------
    '
    ' TABLES NEEDED FOR THE BESSEL FUNCTIONS
    '------------------------------------------------------------
    '
    Private PAR(,) As Double
    '------------------------------------------------------------
    '
    '         TABLE GIVING VALUES OF THE SLUG TEST FUNCTION
    '                     BASED ON COOPER'S DATA
    '------------------------------------------------------------
    Private Const NumeroMinimoMedidas As Integer = 2
    ''' <summary>
    ''' Index of the last DCOOP row, which holds the column keys (ALFA values rising from 1e-10 to
    ''' 80). The data rows are 0..48.
    ''' </summary>
    Private nFilMax As Integer = 49
    ''' <summary>
    ''' Index of the last DCOOP column, which holds the row keys (BETA values rising from 0.001 to
    ''' 1000). The data columns are 0..20.
    ''' </summary>
    Private nColMax As Integer = 21
    ''' <summary>
    ''' Read only by INTER, which searches the key row and key column and then interpolates
    ''' log-linearly between neighbouring data cells. The corner cell (49, 21) is never read as a
    ''' key.
    ''' </summary>
    Private DCOOP(,) As Double = New Double(49, 21) _
    {{0.999687, 0.999735, 0.99966, 0.999547, 0.999427, 0.999148, 0.998512, 0.996879, 0.994036, 0.991978, 0.983286, 0.976829, 0.967763, 0.949932, 0.929885, 0.900524, 0.844487, 0.794231, 0.732542, 0.622694, 0.534187, 0.001},
    {0.999724, 0.999653, 0.999575, 0.999412, 0.999255, 0.998917, 0.998176, 0.996255, 0.992997, 0.990588, 0.980592, 0.973188, 0.962835, 0.942558, 0.919964, 0.887381, 0.825516, 0.770389, 0.703542, 0.588199, 0.499215, 0.00133},
    {0.999607, 0.999509, 0.999422, 0.999286, 0.999026, 0.998617, 0.99775, 0.995476, 0.991686, 0.9889, 0.977386, 0.968887, 0.957009, 0.933911, 0.908403, 0.87216, 0.804157, 0.743665, 0.67169, 0.55167, 0.47, 0.00178},
    {0.999485, 0.999374, 0.999241, 0.999052, 0.99876, 0.998277, 0.99721, 0.994549, 0.99016, 0.986944, 0.973688, 0.963943, 0.950388, 0.924182, 0.895552, 0.855208, 0.780748, 0.715066, 0.638238, 0.514583, 0.438343, 0.00237},
    {0.999314, 0.999188, 0.999016, 0.998794, 0.998415, 0.997801, 0.996526, 0.993402, 0.988303, 0.984593, 0.969341, 0.958181, 0.94271, 0.913012, 0.880809, 0.836385, 0.754918, 0.683737, 0.602657, 0.476707, 0.402195, 0.00316},
    {0.999119, 0.998942, 0.998744, 0.99843, 0.997968, 0.997207, 0.995668, 0.991985, 0.986039, 0.981746, 0.9642, 0.951425, 0.933785, 0.900173, 0.86414, 0.814934, 0.727084, 0.650573, 0.565286, 0.438506, 0.366599, 0.00422},
    {0.998859, 0.998665, 0.998363, 0.997996, 0.997417, 0.996454, 0.994596, 0.990244, 0.983333, 0.978373, 0.958219, 0.943627, 0.923579, 0.885668, 0.845479, 0.791442, 0.696889, 0.615107, 0.527097, 0.400859, 0.324995, 0.00562},
    {0.998586, 0.998244, 0.997903, 0.997394, 0.996692, 0.995486, 0.993223, 0.988064, 0.980014, 0.974277, 0.951127, 0.934473, 0.911713, 0.869052, 0.824437, 0.765641, 0.663409, 0.578035, 0.487764, 0.363759, 0.293102, 0.0075},
    {0.998142, 0.997772, 0.99727, 0.996666, 0.995732, 0.994269, 0.9915, 0.985374, 0.975986, 0.969349, 0.942796, 0.923833, 0.898075, 0.850255, 0.800913, 0.736896, 0.629409, 0.53997, 0.448343, 0.324919, 0.262985, 0.01},
    {0.997696, 0.997087, 0.996545, 0.995685, 0.994556, 0.992677, 0.989299, 0.982035, 0.971054, 0.963386, 0.932945, 0.911399, 0.882337, 0.82896, 0.774737, 0.705772, 0.592655, 0.500654, 0.408246, 0.291445, 0.234734, 0.01334},
    {0.9969, 0.996341, 0.995623, 0.994492, 0.99296, 0.990696, 0.986549, 0.977852, 0.96505, 0.956169, 0.921355, 0.896953, 0.864294, 0.805036, 0.745848, 0.672314, 0.554308, 0.459844, 0.369969, 0.259904, 0.208673, 0.01778},
    {0.996038, 0.995446, 0.99427, 0.993018, 0.991033, 0.98808, 0.983086, 0.972674, 0.957697, 0.947419, 0.907638, 0.880098, 0.843558, 0.778147, 0.713947, 0.635969, 0.515342, 0.421535, 0.332496, 0.230611, 0.180867, 0.02371},
    {0.995218, 0.994018, 0.992844, 0.99094, 0.988652, 0.984896, 0.978615, 0.966157, 0.948644, 0.936769, 0.891458, 0.860477, 0.819824, 0.748136, 0.679169, 0.597438, 0.474714, 0.381331, 0.298238, 0.201761, 0.159695, 0.03162},
    {0.993614, 0.992546, 0.990637, 0.988583, 0.985321, 0.980625, 0.973115, 0.958134, 0.937624, 0.923892, 0.872393, 0.837712, 0.792751, 0.714849, 0.641514, 0.557029, 0.434193, 0.343729, 0.264199, 0.177399, 0.137471, 0.04217},
    {0.991683, 0.989191, 0.987384, 0.984398, 0.980768, 0.97496, 0.965538, 0.947872, 0.92382, 0.908136, 0.849848, 0.811344, 0.762032, 0.67822, 0.60116, 0.514884, 0.393761, 0.306323, 0.233687, 0.155723, 0.12097, 0.05623},
    {0.98671, 0.984892, 0.982176, 0.978933, 0.974126, 0.967305, 0.955895, 0.934701, 0.906882, 0.888824, 0.823366, 0.780874, 0.727327, 0.638217, 0.558362, 0.47144, 0.353668, 0.272448, 0.205082, 0.134719, 0.103518, 0.07499},
    {0.981901, 0.979245, 0.976123, 0.971814, 0.966089, 0.957469, 0.943741, 0.918513, 0.886199, 0.865588, 0.792428, 0.745989, 0.688454, 0.595, 0.513552, 0.427475, 0.315584, 0.241045, 0.179284, 0.11779, 0.0908435, 0.1},
    {0.975718, 0.972303, 0.968212, 0.963013, 0.955709, 0.945179, 0.928342, 0.898373, 0.86098, 0.837602, 0.756481, 0.7063, 0.645309, 0.548842, 0.467267, 0.383606, 0.278982, 0.210783, 0.156274, 0.101358, 0.0794615, 0.13335},
    {0.967291, 0.963308, 0.958308, 0.951712, 0.942598, 0.929481, 0.909052, 0.87351, 0.830449, 0.804067, 0.715069, 0.661564, 0.597943, 0.500207, 0.420174, 0.340518, 0.244407, 0.183668, 0.135217, 0.0880764, 0.0677808, 0.17783},
    {0.956928, 0.951884, 0.945532, 0.937132, 0.925831, 0.909641, 0.884822, 0.842914, 0.7937, 0.764251, 0.667864, 0.611778, 0.546675, 0.449778, 0.373059, 0.298931, 0.212433, 0.158991, 0.116962, 0.0755914, 0.0592113, 0.23714},
    {0.943525, 0.937157, 0.929034, 0.918548, 0.904427, 0.884564, 0.854639, 0.805559, 0.749926, 0.717464, 0.614798, 0.557208, 0.492109, 0.398429, 0.326768, 0.259458, 0.183063, 0.136761, 0.100699, 0.0652538, 0.0504287, 0.31623},
    {0.926636, 0.918156, 0.90796, 0.894805, 0.877349, 0.853076, 0.817306, 0.760475, 0.698456, 0.663286, 0.55619, 0.498525, 0.435193, 0.347212, 0.282175, 0.222631, 0.156566, 0.117084, 0.0860886, 0.0558262, 0.043748, 0.4217},
    {0.904187, 0.893884, 0.881059, 0.86474, 0.843283, 0.813951, 0.771688, 0.706836, 0.638984, 0.601712, 0.49288, 0.436877, 0.377237, 0.297304, 0.240109, 0.188871, 0.132903, 0.0996965, 0.0736804, 0.0481017, 0.0372014, 0.56234},
    {0.875937, 0.862949, 0.847046, 0.82696, 0.800916, 0.765919, 0.71678, 0.644225, 0.571783, 0.53338, 0.426325, 0.373902, 0.319844, 0.2499, 0.201287, 0.158441, 0.112001, 0.084462, 0.0626758, 0.0409485, 0.0321993, 0.74989},
    {0.83997, 0.824001, 0.804462, 0.780093, 0.748949, 0.707946, 0.652006, 0.572911, 0.497971, 0.459797, 0.358631, 0.311669, 0.264796, 0.20611, 0.166267, 0.131475, 0.0937444, 0.0711633, 0.053211, 0.0351304, 0.0272669, 1},
    {0.795056, 0.775556, 0.751944, 0.72289, 0.686409, 0.639486, 0.577561, 0.494195, 0.419737, 0.383464, 0.292439, 0.252491, 0.213859, 0.16683, 0.135389, 0.107962, 0.077922, 0.0596902, 0.0449208, 0.0297591, 0.0235399, 1.33352},
    {0.739676, 0.716329, 0.688383, 0.654568, 0.612967, 0.560915, 0.494817, 0.41069, 0.340394, 0.307806, 0.23061, 0.198607, 0.168521, 0.132641, 0.108773, 0.0877737, 0.0643457, 0.0497861, 0.0378499, 0.0254038, 0.0198215, 1.77828},
    {0.67287, 0.645503, 0.613389, 0.575237, 0.529447, 0.473999, 0.406698, 0.326393, 0.264138, 0.236806, 0.175771, 0.151807, 0.129776, 0.103758, 0.0863199, 0.0706954, 0.0527739, 0.0413374, 0.0317006, 0.0213966, 0.017037, 2.37137},
    {0.594247, 0.563382, 0.527766, 0.48645, 0.438322, 0.382284, 0.317795, 0.246345, 0.195391, 0.174286, 0.129781, 0.113108, 0.0979758, 0.0800371, 0.0677564, 0.0564428, 0.0430044, 0.0341166, 0.0264884, 0.018166, 0.0142851, 3.16228},
    {0.505094, 0.471732, 0.434119, 0.391711, 0.34407, 0.291155, 0.233965, 0.175735, 0.13782, 0.123021, 0.0933586, 0.0826037, 0.0728428, 0.0610463, 0.0526866, 0.0447019, 0.0348068, 0.0280214, 0.0219896, 0.0151941, 0.0122227, 4.21697},
    {0.408741, 0.374556, 0.337248, 0.296642, 0.253002, 0.207197, 0.161194, 0.118575, 0.0933336, 0.0840143, 0.0660127, 0.0595572, 0.0536095, 0.0461676, 0.0406457, 0.0351414, 0.0279938, 0.0228672, 0.0182044, 0.0128125, 0.010169, 5.62341},
    {0.310452, 0.278068, 0.243966, 0.208432, 0.17224, 0.136722, 0.103928, 0.0764684, 0.0616108, 0.0563569, 0.0463563, 0.0427099, 0.0392493, 0.0347097, 0.0311551, 0.0274417, 0.0223649, 0.0185661, 0.0149624, 0.0106309, 0.0086468, 7.49894},
    {0.217834, 0.190022, 0.161975, 0.134266, 0.107802, 0.083778, 0.063551, 0.0482157, 0.0404849, 0.0378025, 0.0326227, 0.0306493, 0.0286994, 0.0259979, 0.0237574, 0.0212997, 0.0177594, 0.0149718, 0.012259, 0.00889297, 0.00713601, 10},
    {0.138883, 0.117826, 0.0976743, 0.0789937, 0.0624366, 0.0486416, 0.0380476, 0.030629, 0.0269948, 0.025715, 0.0231372, 0.0220925, 0.0210133, 0.0194319, 0.0180435, 0.0164448, 0.0140128, 0.0120107, 0.00996511, 0.00730947, 0.00584636, 13.3352},
    {0.0795536, 0.0659504, 0.0537297, 0.0431957, 0.0345845, 0.0279845, 0.0232677, 0.0200626, 0.0184416, 0.0178445, 0.0165711, 0.0160205, 0.015427, 0.0145102, 0.0136609, 0.0126363, 0.0109948, 0.00956843, 0.00807317, 0.0060583, 0.00492286, 17.7828},
    {0.0412731, 0.0340424, 0.0279943, 0.0231637, 0.0194851, 0.0168257, 0.0149579, 0.0136304, 0.0129021, 0.0126185, 0.0119801, 0.011688, 0.0113614, 0.0108326, 0.0103184, 0.00967051, 0.00857666, 0.0075844, 0.00648549, 0.00492607, 0.00399028, 23.7137},
    {0.0204124, 0.0173328, 0.0149531, 0.0131434, 0.0118111, 0.010838, 0.0101105, 0.00953915, 0.00919701, 0.0090576, 0.00873013, 0.0085735, 0.00839289, 0.00808856, 0.00777957, 0.00737439, 0.00665761, 0.00597067, 0.0051927, 0.00404103, 0.00332944, 31.6228},
    {0.0106502, 0.009615, 0.00882299, 0.00821979, 0.00775522, 0.00738522, 0.00707828, 0.00681368, 0.00664502, 0.00657414, 0.00640248, 0.00631754, 0.00621711, 0.00604205, 0.00585755, 0.00560634, 0.00514168, 0.00467883, 0.00412133, 0.00324679, 0.002666, 42.1697},
    {0.00633717, 0.00601768, 0.00576003, 0.0055473, 0.0053659, 0.00520676, 0.00506407, 0.00493379, 0.00484752, 0.00481052, 0.00471893, 0.00467241, 0.00461627, 0.00451551, 0.00440582, 0.0042519, 0.00395495, 0.00364281, 0.0032487, 0.00263421, 0.00220225, 56.2341},
    {0.0041999, 0.0040888, 0.00399027, 0.00390122, 0.0038195, 0.00374373, 0.0036729, 0.00360611, 0.00356083, 0.00354114, 0.0034916, 0.0034659, 0.00343436, 0.00337632, 0.0033113, 0.00321742, 0.00302923, 0.00282534, 0.00255809, 0.00208981, 0.00173998, 74.9894},
    {0.00293767, 0.00289014, 0.00284547, 0.00280322, 0.00276311, 0.00272488, 0.00268832, 0.00265316, 0.00262896, 0.00261834, 0.00259126, 0.00257697, 0.00255918, 0.00252575, 0.00248739, 0.00243065, 0.00231176, 0.00217849, 0.00199342, 0.00164285, 0.00135993, 100},
    {0.00210649, 0.00208354, 0.00206144, 0.00204011, 0.0020195, 0.00199956, 0.00198022, 0.00196138, 0.00194827, 0.00194248, 0.00192756, 0.00191958, 0.0019095, 0.00189022, 0.0018676, 0.00183338, 0.00176016, 0.00167181, 0.00155332, 0.00131308, 0.00110806, 133.352},
    {0.00153146, 0.00151976, 0.00150834, 0.0014972, 0.00148632, 0.00147569, 0.00146529, 0.00145507, 0.0014479, 0.00144472, 0.00143645, 0.00143197, 0.00142625, 0.00141514, 0.00140187, 0.00138141, 0.00133571, 0.00128106, 0.00119806, 0.00101911, 0.000853795, 177.828},
    {0.00112328, 0.00111712, 0.00111107, 0.00110513, 0.00109928, 0.00109353, 0.00108787, 0.00108228, 0.00107833, 0.00107657, 0.00107197, 0.00106944, 0.00106619, 0.00105977, 0.00105197, 0.00103973, 0.00101213, 0.000976075, 0.000918572, 0.000783562, 0.000650517, 237.137},
    {0.00082886, 0.000825558, 0.000822302, 0.000819084, 0.000815905, 0.000812764, 0.000809658, 0.000806574, 0.00080439, 0.000803412, 0.000800839, 0.000799415, 0.000797561, 0.000793842, 0.000789242, 0.00078189, 0.000764923, 0.000743347, 0.0007074, 0.000618297, 0.000490148, 316.228},
    {0.000614216, 0.000612421, 0.000610647, 0.000608888, 0.000607144, 0.000605415, 0.0006037, 0.000601992, 0.000600779, 0.000600234, 0.000598792, 0.000597987, 0.000596931, 0.000594791, 0.000592117, 0.000587796, 0.000577006, 0.000563287, 0.00053814, 0.000470083, 0.000365362, 421.697},
    {0.000456549, 0.000455569, 0.000454594, 0.000453625, 0.000452662, 0.000451705, 0.000450755, 0.000449805, 0.000449129, 0.000448825, 0.000448015, 0.000447559, 0.000446955, 0.000445713, 0.000444134, 0.000441537, 0.000435311, 0.000425594, 0.000411774, 0.000354312, 0.000269595, 562.341},
    {0.000340118, 0.000339577, 0.000339038, 0.000338502, 0.000337968, 0.000337437, 0.000336907, 0.000336378, 0.000336, 0.00033583, 0.000335375, 0.000335115, 0.000334772, 0.000334059, 0.000333146, 0.000331635, 0.000327596, 0.000322309, 0.000311361, 0.000264821, 0.000197076, 749.894},
    {0.000253798, 0.000253498, 0.000253199, 0.000252901, 0.000252604, 0.000252308, 0.000252013, 0.000251717, 0.000251506, 0.00025141, 0.000251154, 0.000251007, 0.00025081, 0.000250394, 0.000249853, 0.000248939, 0.000246677, 0.000242714, 0.000234435, 0.00020711, 0.000127637, 1000},
    {0.0000000001, 0.000000001, 0.00000001, 0.0000001, 0.000001, 0.00001, 0.0001, 0.001, 0.005, 0.01, 0.05, 0.1, 0.2, 0.5, 1, 2, 5, 10, 20, 50, 80, 0}}

#End Region

#Region "CARGA_CALCULA_GRAFICA_INTERPRETAN_IMPRIME"
    '*******************************************************************************
    'INICIO DE LAS RUTINAS AUXILIARES
    '*******************************************************************************

    '*******************************************************************************
    '***     CARGA OF THE DATA MATRIX AND OF THE VARIABLES
    '*******************************************************************************
    Private Function CargaVari(eseEnsayo As clsEnsayoSlug, esaInterpreta As clsInterpretaSlug, nPuntosMin As Integer, bSimula As Boolean) As Boolean
        '
        '   0 CARGA DE VARIABLES Y MATRICES
        Dim eaoMedida As funPibe.funDeclara.oMedida
        ' Copies test geometry and interpretation settings into the module fields. In simulation
        ' mode it only refreshes the corrected series and takes TT, SS, TMAX and NCAM from
        ' esaInterpreta. In fitting mode it rebuilds XX and YY from the useful measurements and
        ' checks NDAT against nPuntosMin. It returns False only when too few useful points remain,
        ' after warning the user.
        Dim nAlt As Single
        Dim i As Integer

        ' Clamping to 0..5 keeps nDecB between 1 and 100000, within Integer range. For example, 2
        ' decimals give nDecB = 100, so a stored time of 1250 becomes 12.5.
        Dim nDecA As Integer = fMax(0, fMin(eseEnsayo.decimales_tiempo, 5))
        '   0.1 CARGA VARIABLES GENERALES
        Dim nDecB As Integer = (10 ^ (nDecA))     'NUMERO DE DECIMAS DE SEGUNDO DE CADA UNIDAD
        Dim nNiv As Single                                ' Nivel relativo del agua respecto de H 
        ' en el ensayo
        Dim nNII As Single = eseEnsayo.NivelIni             'VALOR OTORGADO EN EL FORMULARIO

        H = eseEnsayo.H
        H0 = funSlug.controlValorCampo(3, 23, eseEnsayo.H0.ToString)
        Dim Rc As Single = eseEnsayo.RC
        RW = eseEnsayo.RW
        ' The effective radius must be known before RCA is estimated below, because the Bouwer
        ' blend uses REW.
        REW = efectoPiel(eseEnsayo, esaInterpreta)
        LI = eseEnsayo.LI
        LW = eseEnsayo.LW
        NUEMP = eseEnsayo.NUEMP
        QQ = eseEnsayo.QQ
        KHKV = esaInterpreta.KHKV
        REJT = esaInterpreta.bChapuis
        BOUWER = esaInterpreta.bBouwer
        BB = esaInterpreta.BB
        ' A stored factor outside 1..6 is pulled into range, so FACHV finds a matching formula for
        ' values loaded here.
        FF = fMax(1, fMin(esaInterpreta.FF, 6))
        LE = esaInterpreta.LE
        LIBRE = eseEnsayo.bSoyLibre
        KK = esaInterpreta.nKK

        ' ESTIMACION DE RCA--------------------------------------------------------
        If esaInterpreta.bBouwer Then
            Dim nTET As Single = fMax(0, fMin(CSng(eseEnsayo.NUEMP / 100.0), 1)) 'PORCENTAJE DE PENETRACION DEL FILTRO EN EL ESTRATO
            ' Example: RC = 0.05, REW = 0.1 and NUEMP = 50 give nTET = 0.5 and RCA =
            ' sqrt(0.5·0.0025 + 0.5·0.01) ≈ 0.079. NUEMP of 0 or below gives RC, and 100 or above
            ' gives REW.
            RCA = (((1 - nTET) * rc * rc + nTET * REW * REW) ^ 0.5)
        Else
            RCA = rc
        End If

        '   1 (SI ES TERMINAL) PREPARA ARRAY DE LA SOLUCION TEORICA
        If bSimula Then
            ' Simulation parameters come straight from the interpretation object. XX and YY are
            ' left as they were, because the simulated curve is computed on its own time grid.
            TT = esaInterpreta.nTT
            SS = esaInterpreta.nSS
            TMAX = esaInterpreta.TMAX
            NCAM = esaInterpreta.NCAM

            '   1.1 CONSTRUYE XX usando el paso especificado.

            NDAT = NCAM
            esaInterpreta.limpiaSeries(4)
            For Each eaoMedida In eseEnsayo.LasMedidas

                ' Readings with a non-numeric level are skipped entirely. The rest are stored as
                ' (time, change / H0); for example, an initial level of 10, a reading of 9.2 and
                ' H0 = 2 give 0.8 / 2 = 0.4.
                If IsNumeric(eaoMedida.Nivel) Then
                    nNiv = nNII - eaoMedida.Nivel
                    nAlt = eaoMedida.Minu / nDecB
                    ' ACTUALIZA SERIE DE DATOS ADIMENSIONALIZADO
                    esaInterpreta.SerieMedidasCorregidas.insertarDatos(nAlt, (nNiv / H0))
                End If
            Next
        Else

            '   1 (SI ES ORGANICO) PREPARA LA SERIE TEORICA Y CALCULA LAS PERMEABILIDADES 

            ' SE SUPONE QUE EL PRIMER NIVEL A CONSIDERAR ES EL DE MENOR TIEMPO

            TT = esaInterpreta.nTT
            SS = esaInterpreta.nSS

            ' This tests the module NCAM left by an earlier call, not the object's value. On the
            ' first fit, while NCAM is still 0, every measurement is counted; afterwards
            ' esaInterpreta.NCAM is used.
            If NCAM <= 0 Then
                NCAM = eseEnsayo.LasMedidas.Count
            Else
                NCAM = esaInterpreta.NCAM
            End If

            NDAT = eseEnsayo.LasMedidas.Count
            ' Sized for every measurement, with index 0 unused. The loop fills only positions
            ' 1..i−1, and the arrays are trimmed afterwards.
            ReDim XX(NDAT)
            ReDim YY(NDAT)
            i = 1

            esaInterpreta.limpiaSeries(4)
            For Each eaoMedida In eseEnsayo.LasMedidas
                If IsNumeric(eaoMedida.Nivel) Then
                    nNiv = nNII - eaoMedida.Nivel
                    nAlt = eaoMedida.Minu / nDecB
                    esaInterpreta.SerieMedidasCorregidas.insertarDatos(nAlt, (nNiv / H0))

                    ' Only points flagged Util enter the fit arrays, but every numeric point still
                    ' goes into the corrected series.
                    If eaoMedida.Util Then
                        XX(i) = nAlt
                        YY(i) = nNiv
                        i = i + 1
                    End If
                End If
            Next

            ' When no span is stored, the last stored time XX(i − 1) seeds TMAX. This relies on
            ' the measurements arriving in ascending time order.
            If esaInterpreta.TMAX <= 0 Then
                TMAX = ajusta(CByte(1), XX(i - 1), 10)  'ESTIMACION DEL DIVISOR DE TIEMPOS REQUERIDO PARA ESCALAR LA VARIABLE T1 ORIGINAL 
            Else
                TMAX = esaInterpreta.TMAX
            End If

            ' i is advanced after each stored point, so i − 1 is the number of useful
            ' measurements.
            NDAT = i - 1

            ' Both callers pass 2, so a regression or RMS error is never attempted on fewer than
            ' two useful points. The caller receives False after the warning.
            If NDAT < nPuntosMin Then
                MsgBox(funPibe.funDeclara.APLI_PIBE_AVISO104_1 & " " & vbCrLf & nPuntosMin.ToString & " " &
                       funPibe.funDeclara.APLI_PIBE_AVISO104_2 & ".", MsgBoxStyle.Exclamation, funGene.funDeclara.APLI_GENE_AVISO36)
                Return False
            End If

            'REDEFINE AS EXACTAS LAS DIMENSIONES DE XX E YY
            ReDim Preserve XX(NDAT)
            ' Trims the arrays to 0..NDAT so their bounds match the loops in ERRORES, COEFI,
            ' COEFI_AC and INTHVBR.
            ReDim Preserve YY(NDAT)

        End If


        '   2 SE ADAPTA SI EL METODO ES SEMIINTERACTIVO

        For i = 1 To 2
            ' Cooper reads esaInterpreta.bFijo flags 1 and 2, and high conductivity reads flags 3
            ' and 4. Every other mode gets both flags False, and simulation forces both True.
            If esaInterpreta.MODO = funDeclara.metodo_interpreta.Cooper Then 'COOPER
                If esaInterpreta.bFijo(i) Or bSimula Then
                    FIJO(i) = True
                Else
                    FIJO(i) = False
                End If
            Else
                If esaInterpreta.MODO = funDeclara.metodo_interpreta.AltaConduc Then 'ALTA CONDUCTIVIDAD
                    If esaInterpreta.bFijo(i + 2) Or bSimula Then
                        FIJO(i) = True
                    Else
                        FIJO(i) = False
                    End If
                Else
                    FIJO(i) = False
                End If
            End If

        Next i

        Return True


    End Function
    '*******************************************************************************
    '***     ESTIMATION OF THE EFFECTIVE RADIUS ASSOCIATED TO THE SKIN EFFECT
    '*******************************************************************************
    Private Function efectoPiel(eseEnsayo As clsEnsayoSlug, esaInterpreta As clsInterpretaSlug) As Single
        '   EL RADIO EFECTIVO SE OBTIENE CON LA EXPRESION DE FIGUEROA VASQUEZ
        '   REW=RW*EXP(-sigma)

        Dim REW As Single
        Dim LRW As Single
        ' The reduction applies only when skin is enabled and sigma is nonzero. For example, RW =
        ' 0.05 and sigma = 1 give 0.05·e^−1 ≈ 0.0184, while a negative sigma enlarges the radius.
        If esaInterpreta.bPiel And esaInterpreta.nSigma <> 0 Then
            LRW = eseEnsayo.RW * (2.718281828459045 ^ (-esaInterpreta.nSigma))
            REW = LRW
        Else
            REW = eseEnsayo.RW
        End If

        Return REW
    End Function
#End Region

#Region "INICIA_PARAMETROS"
    ''' <summary>
    ''' Proposes a time span (nTmax), point count (nDat) and shape-factor type (nFF) for the current
    ''' mode, returned ByRef; the module TMAX and FF are not changed. It loads in simulation mode,
    ''' so the stored TT and KK seed the estimates. Only Hvorslev/Bouwer sets nFF, and
    ''' Lefranc/Gilg-Gavard leaves nDat and nFF untouched.
    ''' </summary>
    Public Function IniParametros(ByVal esaInterpreta As clsInterpretaSlug, ByRef nTmax As Integer, ByRef nDat As Integer, ByRef nFF As Integer) As Boolean

        'INICIA VARIABLES
        If Not CargaVari(esaInterpreta.MiEnsayo, esaInterpreta, 2, True) Then Return False


        '   3 SIMULA EL SLUG TEST Y ESTIMA PERMEABILIDADES

        If esaInterpreta.MODO = funDeclara.metodo_interpreta.Hvorslev Or esaInterpreta.MODO = funDeclara.metodo_interpreta.Bouwer Then

            ' This is the time for exp(−K·F·t/(π·RCA²)) to fall to 0.001 when F =
            ' 2π·LI/ln(LI/REW). For example, RCA = 0.05, LI = 2, REW = 0.05 and KK = 1e-5 give
            ' 6.908·0.0025·3.689/4e-5 ≈ 1592.
            nTmax = Int(-(Math.Log(0.001) * RCA * RCA * (Math.Log(LI / REW))) / (2 * KK * LI))
            nDat = 50
            Dim nLwH As Single = LW / H
            Dim nLiRw As Single = LI / REW
            nFF = 4

            ' The tests run in order, and a later match overrides an earlier one. For LI/REW = 40
            ' and LW/H = 0.2 the result is 4, or 5 when KHKV ≠ 1. LW equal to H gives 6, and
            ' LI/REW below 8 gives 3.
            If LI = 0 And LW = 0 Then nFF = 1
            If LI = 0 And LW > 0 Then nFF = 2
            If nLiRw < 8 Then nFF = 3
            If nLiRw >= 8 And nLwH < 1 Then nFF = 4
            If nLiRw >= 8 And nLwH < 1 And KHKV <> 1 Then nFF = 5
            If nLiRw >= 8 And nLwH = 1 Then nFF = 6

        ElseIf esaInterpreta.MODO = funDeclara.metodo_interpreta.Cooper Then

            ' Transmissivities below 1e-7 go straight to the 1e6 ceiling. Otherwise, for example,
            ' RCA = 0.05 and TT = 1e-4 give 1000·0.0025/1e-4 = 25000.
            If TT < 10 ^ -7 Then
                nTmax = 10 ^ 6
            Else
                nTmax = Int(1000 * RCA * RCA / TT)
            End If

            nDat = 50

        ElseIf esaInterpreta.MODO = funDeclara.metodo_interpreta.AltaConduc Then
            '   CORRECCION CAMBIANDO RE POR RE/(K/KH)^.5
            If KHKV <> 1 Then REW = REW * ((1 / KHKV) ^ 0.5)
            ' REW is rescaled before CALCD because CALCD reads it. For example, CD = 0.5 gives
            ' 10/CD = 20, which the clamp below raises to 60.
            CD = CALCD()
            nTmax = Int(10 / CD)
            nDat = 50
        End If

        ' Every mode's span is forced into 60..1,000,000, the same window LlamaCalculos applies
        ' before simulating.
        nTmax = fMax(60, fMin(nTmax, 1000000))
        Return True

    End Function
#End Region
    '*******************************************************************************
    'FIN DE LAS RUTINAS AUXILIARES
    '*******************************************************************************


    '*******************************************************************************
    'INICIO DE LAS RUTINAS DE CALCULO
    '*******************************************************************************
    Public Function LlamaCalculos(ByRef eseEnsayo As clsEnsayoSlug, ByRef esaInterpreta As clsInterpretaSlug, bTabla As Boolean, bSimula As Boolean, bIniPar As Boolean, ITEMAX As Integer, ERMIN As Single, DIFER As Single, Optional ICMAX As Single = 0.5) As String
        '
        '   0 llamacalculos: BIFURCA A LAS DISTINTAS RUTINAS DE ANALISIS 
        '
        Dim RES As String
        ' Main entry point. It loads the test, runs the method chosen by esaInterpreta.MODO and
        ' returns its RTF report, or an empty string on failure. When bSimula is set or both FIJO
        ' flags are True, the method only draws the theoretical curve, from stored values or from
        ' fresh estimates when bIniPar. Otherwise a fitting pass runs first; if it succeeds, a
        ' second simulation pass redraws the curve, and the first pass's report is returned.
        Dim nLiRw As Single
        Dim nLwH As Single

        Dim varPuntero As Cursor
        RES = ""

        ' The previous cursor is saved here and restored just before returning, whether or not
        ' CargaVari succeeded.
        varPuntero = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Constant-level tests are never fitted. Forcing bSimula makes CargaVari mark both
        ' parameters fixed, so the methods take their simulation path.
        If eseEnsayo.TipoEnsayo = funDeclara.tipo_ensayo.NivelCte Then bSimula = True

        '   1 CARGA LA MATRIZ XX,YY Y VARIOS PARAMETROS 
        If Not CargaVari(eseEnsayo, esaInterpreta, 2, bSimula) Then
            RES = ""
        Else


            Select Case esaInterpreta.MODO

                Case funDeclara.metodo_interpreta.Hvorslev, funDeclara.metodo_interpreta.Bouwer         ' HVORSLEV O BOUWER

                    ' CargaVari sets FIJO only for Cooper and high conductivity, so for these two
                    ' modes only bSimula selects the simulation branch.
                    If bSimula Or (FIJO(1) And FIJO(2)) Then
                        ' METODOS TERMINALES
                        If bIniPar Then
                            ' Same estimates as IniParametros, but stored in the module fields so
                            ' HVORSLEV_BOUWER uses them directly.
                            TMAX = Int(-(Math.Log(0.001) * RCA * RCA * (Math.Log(LI / REW))) / (2 * KK * LI))
                            NCAM = 50
                            nLwH = LW / H 'RELACION LW/H USADA PARA ESTIMAR EL FACTOR DE FORMA 
                            nLiRw = LI / REW 'RELACION LI/RW UTILIZADA PARA ESTIMAR EL FACTOR DE FORMA
                            FF = 4
                            If LI = 0 And LW = 0 Then FF = 1
                            If LI = 0 And LW > 0 Then FF = 2
                            If nLiRw < 8 Then FF = 3
                            If nLiRw >= 8 And nLwH < 1 Then FF = 4
                            If nLiRw >= 8 And nLwH < 1 And KHKV <> 1 Then FF = 5
                            If nLiRw >= 8 And nLwH = 1 Then FF = 6

                        Else
                            TMAX = esaInterpreta.TMAX
                            NCAM = esaInterpreta.NCAM
                            FF = esaInterpreta.FF
                        End If

                        TMAX = fMax(60, fMin(TMAX, 1000000))
                        NDAT = NCAM
                        ' NDAT must equal NCAM before simulating, because it sizes the curve
                        ' arrays inside HVORSLEV_BOUWER.
                        RES = HVORSLEV_BOUWER(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)
                    Else
                        ' METODOS SEMINORGANICOS
                        RES = HVORSLEV_BOUWER(eseEnsayo, esaInterpreta, bTabla, False, ITEMAX, ERMIN, DIFER, ICMAX)
                        ' A non-empty report means the regression finished. TT and KK are read
                        ' back from the object, TMAX is clamped, and the second call rebuilds the
                        ' curve on a uniform grid. Its return value is discarded, so the caller
                        ' gets the regression report.
                        If RES <> "" Then
                            TT = esaInterpreta.nTT
                            KK = esaInterpreta.nKK

                            TMAX = fMax(60, fMin(TMAX, 1000000))
                            NDAT = NCAM
                            HVORSLEV_BOUWER(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)
                        End If
                    End If

                Case funDeclara.metodo_interpreta.Cooper 'COOPER
                    If bSimula Or (FIJO(1) And FIJO(2)) Then
                        ' METODO TERMINAL
                        If bIniPar Then
                            If TT < 10 ^ -7 Then
                                TMAX = 10 ^ 6
                            Else
                                TMAX = Int(1000 * RCA * RCA / TT)
                            End If
                            NCAM = 50

                        Else
                            TMAX = esaInterpreta.TMAX
                            NCAM = esaInterpreta.NCAM

                        End If
                        TMAX = fMax(60, fMin(TMAX, 1000000))
                        NDAT = NCAM
                        ' COOPER fills the Bessel coefficient table itself, so nothing needs
                        ' preparing here.
                        RES = COOPER(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)
                    Else
                        RES = COOPER(eseEnsayo, esaInterpreta, bTabla, False, ITEMAX, ERMIN, DIFER, ICMAX)
                        ' The redraw uses the T and S stored on the object by the fit, and the
                        ' span left by CargaVari, now clamped.
                        If RES <> "" Then
                            TT = esaInterpreta.nTT
                            SS = esaInterpreta.nSS

                            TMAX = fMax(60, fMin(TMAX, 1000000))
                            NDAT = NCAM
                            COOPER(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)
                        End If
                    End If

                Case funDeclara.metodo_interpreta.Lefranc, funDeclara.metodo_interpreta.GilgGavard 'LEFRANC & GILG GAVARD

                    ' These steady-flow methods have no fit/simulation split. K and T are computed
                    ' directly, then copied from the object into the module fields.
                    RES = LEFRANQC_GILG(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)
                    ' Para pasar los valores de T (transmisividad) Y K al interprete
                    TT = esaInterpreta.nTT
                    KK = esaInterpreta.nKK

                Case funDeclara.metodo_interpreta.AltaConduc 'DE ALTA CONDUCTIVIDAD TIPO PERMEAMETRO BOUWER
                    '   CORRECCION CAMBIANDO RE POR RE/(K/KH)^.5
                    If KHKV <> 1 Then REW = REW * ((1 / KHKV) ^ 0.5)

                    ' The anisotropy rescale of REW comes before either path, because CALCD and
                    ' the fit both read REW. It is applied to the value CargaVari just reloaded,
                    ' so repeated calls do not compound it.
                    If bSimula Or (FIJO(1) And FIJO(2)) Then
                        ' CD is computed from the loaded K and LE before TMAX, since the bIniPar
                        ' estimate is Int(10/CD).
                        CD = CALCD()
                        If bIniPar Then
                            TMAX = Int(10 / CD)
                            NCAM = 50
                        Else
                            TMAX = esaInterpreta.TMAX
                            NCAM = esaInterpreta.NCAM
                        End If

                        TMAX = fMax(60, fMin(TMAX, 1000000))
                        NDAT = NCAM
                        RES = ALTAC(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)

                    Else
                        RES = ALTAC(eseEnsayo, esaInterpreta, bTabla, False, ITEMAX, ERMIN, DIFER, ICMAX)
                        ' After the fit, K and LE come back from the object so the redraw uses the
                        ' best pair found. LE also sets the time scaling sqrt(9.807/LE) in SIMAC.
                        If RES <> "" Then
                            TT = esaInterpreta.nTT
                            KK = esaInterpreta.nKK
                            LE = esaInterpreta.LE

                            TMAX = fMax(60, fMin(TMAX, 1000000))
                            NDAT = NCAM
                            ALTAC(eseEnsayo, esaInterpreta, bTabla, True, ITEMAX, ERMIN, DIFER, ICMAX)

                        End If
                    End If

            End Select

            ' Written back after every successful load, including the Lefranc path, so the object
            ' holds the span, point count and shape factor last used.
            esaInterpreta.TMAX = TMAX
            esaInterpreta.NCAM = NCAM
            esaInterpreta.FF = FF

        End If
        Cursor.Current = varPuntero

        Return RES
    End Function
    ''' <summary>
    ''' Ranks three shape-factor geometries (codes 4, 6 and 3) for the current test and returns the
    ''' ranking as an RTF table. It reads the test directly and leaves the module fields untouched,
    ''' since efectoPiel works on a local radius. Each geometry gets a score laco(k) from LI and its
    ''' reference shape factor, plus a message chosen from the signs of the scores.
    ''' </summary>
    Public Function MACEGD(eseEnsayo As clsEnsayoSlug, esaInterpreta As clsInterpretaSlug) As String
        '
        '   0  CALCULA EL FACTOR DE FORMA RECOMENDADO SEGUN LA GEOMETRIA DEL ENSAYO
        Dim rwe As Single
        Dim raiz As Single
        Dim lisot As Double
        Dim laco() As Double = New Double(3) {}
        Dim kmed As Double
        Dim et As Double
        Dim klli1 As Double
        Dim klli2 As Double
        Dim mensa() As String = New String(3) {}
        Dim mensab As String = ""
        Dim i As Integer
        Dim ipri() As Integer = New Integer(3) {}

        rwe = efectoPiel(eseEnsayo, esaInterpreta)
        ' raiz stretches the screen length as in FACHV for FF = 5 and 6. kmed, lisot and et below
        ' are the FACHV formulas for FF = 4, 6 and 3 evaluated with the effective radius. For
        ' example, LI = 2, rwe = 0.05 and KHKV = 1 give about 3.407, 2.868 and 2.827.
        raiz = esaInterpreta.KHKV ^ 0.5

        'LC
        kmed = (6.283186#) * eseEnsayo.LI / (Math.Log(eseEnsayo.LI / rwe))

        'LIsotropico
        lisot = (6.283186#) * eseEnsayo.LI / (Math.Log(raiz * eseEnsayo.LI / rwe + (1 + (raiz * eseEnsayo.LI / rwe) ^ 2) ^ 0.5))

        'SC
        et = (12.566372#) * rwe * ((eseEnsayo.LI / (2 * rwe)) + 0.25) ^ 0.5

        'KLml1E
        laco(1) = ((3.0216# * eseEnsayo.LI - kmed) / 3.1827765488642146#)

        'KLli1E
        klli1 = ((2.2662# * eseEnsayo.LI - kmed) / 2.4770269356629937#)

        'KLml1E
        If laco(1) < 0 And klli1 < 0 Then mensa(1) = funDeclara.APLI_SLUG_AVISO201
        ' For the example, laco(1) = (6.0432 − 3.407)/3.1828 ≈ 0.828 and klli1 ≈ 0.454. Both are
        ' non-negative, so the third test selects AVISO203.
        If laco(1) >= 0 And klli1 < 0 Then mensa(1) = funDeclara.APLI_SLUG_AVISO202
        If laco(1) >= 0 And klli1 >= 0 Then mensa(1) = funDeclara.APLI_SLUG_AVISO203

        'KLML2E
        laco(2) = ((2.263 * eseEnsayo.LI - lisot) / 2.474099634210393#)

        'KLLI2E
        klli2 = ((1.8124 * eseEnsayo.LI - lisot) / 2.069974338005184#)

        'KLMLI2E
        If laco(2) < 0 And klli2 < 0 Then mensa(2) = funDeclara.APLI_SLUG_AVISO201
        ' Same sign rule for the semi-ellipsoid scores; the example gives laco(2) ≈ (4.526 −
        ' 2.868)/2.474 ≈ 0.670.
        If laco(2) >= 0 And klli2 < 0 Then mensa(2) = funDeclara.APLI_SLUG_AVISO202
        If laco(2) >= 0 And klli2 >= 0 Then mensa(2) = funDeclara.APLI_SLUG_AVISO203

        'KLML3E
        laco(3) = ((3.2383 * eseEnsayo.LI - et) / 3.389186759386387#)

        'KLML3r
        If laco(3) < 0 Then mensa(3) = funDeclara.APLI_SLUG_AVISO203
        ' The sphere score reads the other way round: a non-negative laco(3) selects AVISO201.
        ' That is why the ranking below compares −laco(3) with the other two. The example gives
        ' laco(3) ≈ 1.077.
        If laco(3) >= 0 Then mensa(3) = funDeclara.APLI_SLUG_AVISO201

        '   1 determina orden de las conclusiones
        ipri(1) = 1
        ipri(2) = 2
        ipri(3) = 3

        ' The default order is 1, 2, 3. The semi-ellipsoid moves first when laco(2) is at least
        ' laco(1) and −laco(3); the sphere moves first when −laco(3) is at least both, and on
        ' exact ties the later test wins. In the example 0.670 < 0.828, so the ellipsoid (factor
        ' 4) stays recommended.
        If laco(2) >= laco(1) And laco(2) >= -laco(3) Then
            ipri(1) = 2
            If laco(1) >= laco(3) Then
                ipri(2) = 1
                ipri(3) = 3
            Else
                ipri(2) = 3
                ipri(3) = 1
            End If
        End If

        If -laco(3) >= laco(1) And -laco(3) >= laco(2) Then
            ipri(1) = 3
            If laco(1) >= laco(2) Then
                ipri(2) = 1
                ipri(3) = 2
            Else
                ipri(2) = 2
                ipri(3) = 1
            End If
        End If


        '   1 presenta los resultados del analisis
        Dim resTbl As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
        resTbl += "\uc1\pard\f0\fs18\cf1\qc\b - " & funGene.funDeclara.APLI_GENE_ITEM_PRIORIDAD.ToUpper & " - \par"
        resTbl += " \par"
        resTbl += "\fs16 "

        For i = 1 To 3
            Select Case ipri(i)
                Case 1
                    mensab = "4 (" & funDeclara.APLI_SLUG_ITEM_ELIPSOIDE & ")    "
                Case 2
                    mensab = "6 (" & funDeclara.APLI_SLUG_ITEM_SEMIELIPSOIDE & ")"
                Case 3
                    mensab = "3 (" & funDeclara.APLI_SLUG_ITEM_ESFERA & ")       "
            End Select
            ' The first-ranked row uses colour 3 of the table (255,0,0) and gets the recommended
            ' tag; the others use the default colour.
            If i = 1 Then
                resTbl += "\pard\cf3\b   "
            Else
                resTbl += "\pard\cf0\b   "
            End If
            resTbl += funDeclara.APLI_SLUG_ITEM_FACTORFORMA & " :" & mensab & ", "
            ' laco and mensa are indexed through ipri(i), so row i shows the score and message of
            ' the geometry ranked i-th.
            resTbl += "Dist. Li/Rw = 8 :" & CambiaComita2(Format(laco(ipri(i)), "0.000E-00")) & ", "
            resTbl += mensa(ipri(i))
            If i = 1 Then resTbl += " --> " & funGene.funDeclara.APLI_GENE_ITEM_RECOMENDADO.ToUpper
            resTbl += " \par"
        Next
        resTbl += "}"

        Return resTbl
    End Function

#Region "SE_LLAMAN_DESDE_CALCULOS"
    '****************************************************************************
    'IMPLEMENTACION DE LA SOLUCION DE SLUG TEST COMO LOS DE ABSORCION CONTROLADA
    '****************************************************************************
    Private Function ALTAC(ByRef eseEnsayo As clsEnsayoSlug, ByRef esaInterpreta As clsInterpretaSlug, bTabla As Boolean, bSimula As Boolean, ITEMAX As Integer, ERMIN As Single, DIFER As Single, Optional ICMAX As Single = 0.5) As String
        '   0 CONTROL DE VARIABLES
        Dim DARB As Double
        ' Fits or simulates the high-conductivity oscillating response. Simulation evaluates SIMAC
        ' on a uniform grid from 0 to TMAX. Fitting adjusts K (ALFAC(1)) and LE (ALFAC(2)) one at
        ' a time by finite-difference least-squares steps, keeps the lowest error seen, stores K
        ' and LE on esaInterpreta and returns an RTF log of each iteration. A failure returns an
        ' empty string and skips saving the curve.
        Dim ERI As Single = 0
        Dim ERA As Single = 0
        Dim EROA As Single = 0
        Dim i, IA, IAOPT, IT As Integer
        Dim ITEMA As Integer = ITEMAX
        Dim LEAUX As Single
        Dim IPUNTE As Integer
        Dim NLIS, NSAL, NCOL As Integer
        Dim ITEMAN As Integer = 2
        Dim KLE As Single
        Dim ERE As Single
        Dim ALFAC() As Single = New Single(2) {}
        ' Labels are padded with dots and cut to NLIS characters in the summary and to NCOL in the
        ' iteration lines; NSAL is the padded width of result values.
        NLIS = 35
        NSAL = 10
        NCOL = 15
        Dim mensa As String = ""
        ' Sized 0..NDAT like XX, with only 1..NDAT used. In fitting mode YYT holds the model level
        ' at the measurement times XX.
        Dim YYT() As Single = New Single(NDAT) {}   'MATRIZ QUE CONTIENE LAS COORDENADAS DE LA CURVA TEORICA 
        Dim XXT() As Single = New Single(NDAT) {}

        If bSimula Or (FIJO(1) And FIJO(2)) Then
            '   1 (SI ES TERMINAL) PREPARA LA MATRIZ DE LA SOLUCION TEORICA Y CALCULA EL ERROR
            SIMAC(XXT, YYT)
        Else
            '   2 (SI ES SEMINORGANICO) CALCULA LAS LEAUX  USANDO LA MEDIDA DE TIEMPO MAS LARGA
            '   USA UN METODO DE RECALCULO INCREMENTAL 

            mensa = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
            mensa += "\uc1\pard\f0\fs17\cf0\ql \par"

            'CONVIERTE LOS DATOS DE ABSOLUTOS A ADIMENSIONALES 

            For i = 1 To NDAT
                ' YY is divided in place. A second fitting call without a fresh CargaVari would
                ' divide it again, which is why LlamaCalculos reloads before every fit.
                YY(i) = YY(i) / H0
            Next

            '  
            KLE = KK
            LEAUX = LE
            ' ERE starts at 1e9 so the first evaluated error becomes the best. KLE and LEAUX start
            ' from the loaded K and LE.
            ERE = 1.0E+09
            ALFAC(1) = KK
            ALFAC(2) = LE
            Try
                IT = 0
                Dim NY() As Single = New Single(NDAT) {}
                Do

                    IT = IT + 1


                    ' EROA records the error at the start of each outer pass. The outer loop stops
                    ' when a whole pass changes ERI by less than DIFER, when ERI drops below
                    ' ERMIN, or after ITEMAX passes.
                    EROA = ERI
                    For IPUNTE = 1 To ITEMAN
                        ' Fixed parameters are skipped; with one free parameter each outer pass is
                        ' a single inner loop.
                        If Not FIJO(IPUNTE) Then
                            mensa = mensa & "\cf0\ql \par"
                            mensa = mensa & "{\pard\ql\b " & funGene.funDeclara.APLI_GENE_ITEM_VARIABLE.ToUpper & "....: " & Right(Space(2) & Format(IPUNTE, "##0"), 3) & "}\par "

                            IA = 0
                            Do
                                IA = IA + 1
                                ERA = ERI
                                ' TEORAC also writes K, LE and CD into the module fields from
                                ' ALFAC, so the curve and CALCD use the trial values. A nonzero
                                ' result aborts the fit with an empty report.
                                If TEORAC(ALFAC, XX, YYT) <> 0 Then
                                    mensa = ""
                                    GoTo FIN
                                End If
                                ' The unperturbed curve is copied to NY because COEFI_AC
                                ' overwrites YYT with the curve at the perturbed parameter.
                                For i = 1 To NDAT
                                    NY(i) = YYT(i)
                                Next

                                If Not COEFI_AC(IPUNTE, ALFAC, XX, YYT, NY, DARB) Then
                                    mensa = ""
                                    GoTo FIN
                                End If

                                ' Limits each step to ±ICMAX of the current value. For example, K
                                ' = 1e-4, ICMAX = 0.5 and a raw step of 3e-4 become a step of
                                ' 5e-5, giving 1.5e-4. A negative result is replaced by 1e-7 so
                                ' the parameter stays positive.
                                If DARB / ALFAC(IPUNTE) > ICMAX Then DARB = ICMAX * ALFAC(IPUNTE)
                                If DARB / ALFAC(IPUNTE) < -ICMAX Then DARB = -ICMAX * ALFAC(IPUNTE)
                                ALFAC(IPUNTE) = ALFAC(IPUNTE) + DARB
                                If ALFAC(IPUNTE) < 0 Then ALFAC(IPUNTE) = 0.0000001

                                If TEORAC(ALFAC, XX, YYT) <> 0 Then
                                    mensa = ""
                                    GoTo FIN
                                End If
                                ' The curve was evaluated at XX, so it lines up index by index
                                ' with the normalised YY that ERRORES compares against.
                                ERI = ERRORES(YYT)

                                ' The best result is tracked separately from the iteration path,
                                ' so a later worse step does not lose it.
                                If ERI < ERE Then
                                    ERE = ERI
                                    KLE = ALFAC(1)
                                    LEAUX = ALFAC(2)
                                    IAOPT = IA
                                End If

                                '   3.2 PRESENTA RESULTADOS INTERMEDIOS GRAFICA

                                mensa = mensa & "{\pard\ql\b " & (UCase(funPibe.funDeclara.APLI_PIBE_ITEM_ITERA) & " " & StrDup(NLIS, "."c)).Substring(0, NCOL) & ": "
                                mensa = mensa & Right(Space(2) & Format(IA, "##0"), 3) & "  "
                                mensa = mensa & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ".......: " & CambiaComita2(Format(ERI, "0.000E-00")) & "  K .......: " & (CambiaComita2((Format(ALFAC(1), "0.000E-00")))) & "  LE.......: " & CambiaComita2((Format(ALFAC(2), "0.000E-00"))) & "}\par "
                            Loop Until ERI < ERMIN Or IA = ITEMA Or (Math.Abs(ERA - ERI) < DIFER)

                            ' After each inner loop the module K and LE take the last trial
                            ' values; the best pair is applied only after the outer loop ends.
                            KK = ALFAC(1)
                            LE = ALFAC(2)

                            mensa = mensa & "\cf1\ql "
                            mensa = mensa & "{\pard\ql\b " & (UCase(funGene.funDeclara.APLI_GENE_ITEM_OPTIMO) & " " & StrDup(NLIS, "."c)).Substring(0, NCOL) & ": "
                            mensa = mensa & Right(Space(2) & Format(IAOPT, "##0"), 3) & "  "
                            mensa = mensa & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ".......: " & CambiaComita2(Format(ERE, "0.000E-00")) & "  K .......: " & (CambiaComita2(Format(KLE, "0.000E-00"))) & "  Le.......: " & CambiaComita2((Format(LEAUX, "0.000E-00"))) & "}\par "

                        End If
                    Next

                    mensa = mensa & "\cf4\ql \par"
                    mensa = mensa & "{\pard\ql\b " & (funGene.funDeclara.APLI_GENE_ITEM_FIN.ToUpper & " " & UCase(funPibe.funDeclara.APLI_PIBE_ITEM_ITERA) & " " & StrDup(NLIS, "."c)).Substring(0, NCOL) & ": "
                    mensa = mensa & Right(Space(2) & Format(IT, "##0"), 3) & "  "
                    mensa = mensa & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ".......: " & CambiaComita2(Format(ERI, "0.000E-00")) & "  K .......: " & (CambiaComita2((Format(ALFAC(1), "0.000E-00")))) & "  LE.......: " & CambiaComita2((Format(ALFAC(2), "0.000E-00"))) & "}\par "

                    'SALIDA TERMINAL

                Loop Until ERI < ERMIN Or IT = ITEMAX Or (Math.Abs(EROA - ERI) < DIFER)
                ' The best pair replaces the trial values and is published on the object, where
                ' LlamaCalculos reads it for the redraw.
                KK = KLE
                LE = LEAUX

                'ACTUALIZA ESAINTERPRETA
                esaInterpreta.nKK = KK
                esaInterpreta.LE = LE

                mensa = mensa & "\cf1\qc \par"
                mensa = mensa & "\par "
                mensa = mensa & "{\pard\qc\b " & funDeclara.APLI_SLUG_AVISO008.ToUpper & " }\par "
                ' Summary lines show each label padded with dots and cut to NLIS characters, the
                ' value padded to NSAL, then the unit.
                mensa = mensa & "{\pard\ql\b " & ("K,    " & ToUpperFirst(funDeclara.APLI_SLUG_AVISO005) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & PadFillRight(CambiaComita2(Format(KK, "0.000E-00")), NSAL) & " " & PadFillRight("m/s", 5) & "}\par "
                mensa = mensa & "{\pard\ql\b " & ("LE,   " & ToUpperFirst(funDeclara.APLI_SLUG_AVISO009) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & PadFillRight(CambiaComita2(Format(LE, "0.000E-00")), NSAL) & " " & PadFillRight("m", 5) & "}\par "
                mensa = mensa & "{\pard\ql\b " & ("ECM,  " & ToUpperFirst(funDeclara.APLI_SLUG_AVISO001) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & PadFillRight(CambiaComita2(Format(ERE, "0.000E-00")), NSAL) & " " & PadFillRight(".", 5) & "}\par "

                mensa = mensa & "\uc1\pard\f0\fs17\cf0\qc \par"

            Catch ex As Exception
                ' Any runtime error in the fit discards the whole log and, by jumping to FIN, also
                ' skips storing the curve.
                mensa = ""
                GoTo FIN
            End Try

            mensa = mensa & "}"

        End If

        '   5 GUARDA DATOS EN ESAINTEPRETA

        esaInterpreta.limpiaSeries(3)
        ' A simulated curve is stored against its own grid XXT. After a fit, YYT is the curve of
        ' the last evaluated parameters, stored against the measurement times XX; LlamaCalculos's
        ' second pass replaces it.
        If bSimula Or (FIJO(1) And FIJO(2)) Then
            esaInterpreta.cargaSerieCurvaSimulada(XXT, YYT)
        Else
            esaInterpreta.cargaSerieCurvaSimulada(XX, YYT)
        End If

FIN:
        Return mensa
    End Function
    ''' <summary>
    ''' Fits or simulates Cooper's type curve for transmissivity T (ALFAC(1)) and storativity S
    ''' (ALFAC(2)). bTabla selects table interpolation with INTER instead of numerical integration
    ''' with FUNAB. The fit mirrors ALTAC, except that S is capped at 1 after every step and the
    ''' outer loop stops on the best error ERE instead of the last one.
    ''' </summary>
    Private Function COOPER(ByRef eseEnsayo As clsEnsayoSlug, ByRef esaInterpreta As clsInterpretaSlug, bTabla As Boolean, bSimula As Boolean, ITEMAX As Integer, ERMIN As Single, DIFER As Single, Optional ICMAX As Single = 0.5) As String
        '   0 CONTROL VARIABLES
        Dim DARB As Double
        Dim ERI As Single = 0
        Dim ERA As Single
        Dim ERO As Single = 0
        Dim i, IA As Integer
        Dim IT As Integer
        Dim ITEMA As Integer = ITEMAX
        Dim CAUX, SAUX As Single
        Dim IOPT As Integer
        Dim IPUNTE As Integer
        Dim NLIS, NSAL, NCOL As Integer
        Dim ITEMAN As Integer = 2
        Dim ERE As Single
        Dim ALFAC(2) As Single
        NLIS = 35
        NSAL = 10
        NCOL = 20
        Dim mensa As String = ""
        Dim YYT(NDAT) As Single   'MATRIZ QUE CONTIENE LAS COORDENADAS DE LA CURVA TEORICA 
        Dim XXT(NDAT) As Single
        ' Must run before SIMUL or TEORICA, because with bTabla False they call FUNAB, whose
        ' Bessel functions read PAR.
        PARDATA()


        If bSimula Or (FIJO(1) And FIJO(2)) Then
            '   1 (SI ES TERMINAL) PREPARA LA MATRIZ DE LA SOLUCION TEORICA Y CALCULA EL ERROR
            SIMUL(bTabla, XXT, YYT)
        Else
            '   2 (SI ES SEMINORGANICO) CALCULA LAS TAUX  USANDO LA MEDIDA DE TIEMPO MAS LARGA
            '   USA UN METODO DE RECALCULO INCREMENTAL 

            mensa = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
            mensa += "\uc1\pard\f0\fs17\cf0\ql \par"

            'CONVIERTE LOS DATOS DE ABSOLUTOS A ADIMENSIONALES 
            Dim NY(NDAT) As Single
            For i = 1 To NDAT
                ' Same in-place normalisation as in ALTAC; YY becomes dimensionless for this fit
                ' only.
                YY(i) = YY(i) / H0
            Next

            '  
            CAUX = TT
            SAUX = SS
            ERE = 1.0E+09
            ALFAC(1) = TT
            ALFAC(2) = SS

            Try
                IT = 0
                Do

                    IT = IT + 1

                    ' ERO records the best error at the start of each outer pass, so the DIFER
                    ' test below measures how much a whole pass improved the best fit.
                    ERO = ERE
                    For IPUNTE = 1 To ITEMAN
                        If Not FIJO(IPUNTE) Then
                            mensa = mensa & "\cf0\ql \par"
                            mensa = mensa & "{\pard\ql\b " & funGene.funDeclara.APLI_GENE_ITEM_VARIABLE.ToUpper & "....: " & Right(Space(2) & Format(IPUNTE, "##0"), 3) & "}\par "

                            IA = 0
                            Do
                                IA = IA + 1
                                ERA = ERI
                                ' TEORICA writes the trial T and S into TT and SS before computing
                                ' the curve at the measurement times.
                                If TEORICA(ALFAC, XX, YYT, bTabla) <> 0 Then
                                    mensa = ""
                                    GoTo FIN
                                End If
                                For i = 1 To NDAT
                                    NY(i) = YYT(i)
                                Next

                                ' COEFI returns the least-squares step DARB for the selected
                                ' parameter. False means an exception occurred during the
                                ' perturbed evaluation.
                                If Not COEFI(IPUNTE, ALFAC, XX, YYT, NY, bTabla, DARB) Then
                                    mensa = ""
                                    GoTo FIN
                                End If

                                If DARB / ALFAC(IPUNTE) > ICMAX Then DARB = ICMAX * ALFAC(IPUNTE)
                                If DARB / ALFAC(IPUNTE) < -ICMAX Then DARB = -ICMAX * ALFAC(IPUNTE)
                                ALFAC(IPUNTE) = ALFAC(IPUNTE) + DARB
                                If ALFAC(IPUNTE) < 0 Then ALFAC(IPUNTE) = 0.0000001

                                ' S is capped at 1 after every step, even when only T was
                                ' adjusted, so no trial curve uses a storativity above 1.
                                ALFAC(2) = fMin(1, ALFAC(2))
                                If TEORICA(ALFAC, XX, YYT, bTabla) <> 0 Then
                                    mensa = ""
                                    GoTo FIN
                                End If
                                ERI = ERRORES(YYT)

                                If ERI < ERE Then
                                    ERE = ERI
                                    CAUX = ALFAC(1)
                                    SAUX = ALFAC(2)
                                    IOPT = IA
                                End If

                                '   3.2 PRESENTA RESULTADOS INTERMEDIOS GRAFICA

                                mensa = mensa & "{\pard\ql\b " & (UCase(funPibe.funDeclara.APLI_PIBE_ITEM_ITERA) & " " & StrDup(NLIS, "."c)).Substring(0, NCOL) & ": "
                                mensa = mensa & Right(Space(2) & Format(IA, "##0"), 3) & "  "
                                mensa = mensa & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ".......: " & CambiaComita2(Format(ERI, "0.000E-00")) & "  T.......: " & (CambiaComita2((Format(ALFAC(1), "0.000E-00")))) & "  S.......: " & CambiaComita2((Format(ALFAC(2), "0.000E-00"))) & "}\par "
                            Loop Until ERI < ERMIN Or IA = ITEMA Or (Math.Abs(ERA - ERI) < DIFER)

                            ' As in ALTAC, TT and SS hold the last trial after each inner loop,
                            ' while CAUX and SAUX hold the best values.
                            TT = ALFAC(1)
                            SS = ALFAC(2)

                            mensa = mensa & "\cf1\ql "
                            mensa = mensa & "{\pard\ql\b " & (UCase(funGene.funDeclara.APLI_GENE_ITEM_OPTIMO) & " " & StrDup(NLIS, "."c)).Substring(0, NCOL) & ": "
                            mensa = mensa & Right(Space(2) & Format(IOPT, "##0"), 3) & "  "
                            mensa = mensa & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ".......: " & CambiaComita2(Format(ERE, "0.000E-00")) & "  T.......: " & (CambiaComita2(Format(CAUX, "0.000E-00"))) & "  S.......: " & CambiaComita2((Format(SAUX, "0.000E-00"))) & "}\par "

                        End If
                    Next

                    mensa = mensa & "\cf4\ql \par"
                    mensa = mensa & "{\pard\ql\b " & (funGene.funDeclara.APLI_GENE_ITEM_FIN.ToUpper & " " & UCase(funPibe.funDeclara.APLI_PIBE_ITEM_ITERA) & " " & StrDup(NLIS, "."c)).Substring(0, NCOL) & ": "
                    mensa = mensa & Right(Space(2) & Format(IT, "##0"), 3) & "  "
                    mensa = mensa & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ".......: " & CambiaComita2(Format(ERI, "0.000E-00")) & "  T.......: " & (CambiaComita2((Format(ALFAC(1), "0.000E-00")))) & "  S.......: " & CambiaComita2((Format(ALFAC(2), "0.000E-00"))) & "}\par "

                    'SALIDA TERMINAL

                Loop Until ERE < ERMIN Or IT = ITEMAX Or (Math.Abs(ERO - ERE) < DIFER)
                ' When the outer loop ends, the best T and S become current and are stored for
                ' LlamaCalculos's redraw.
                TT = CAUX
                SS = SAUX

                'ACTUALIZA ESAINTERPRETA
                esaInterpreta.nTT = TT
                esaInterpreta.nSS = SS

                mensa = mensa & "\cf1\qc \par"
                mensa = mensa & "\par "
                mensa = mensa & "{\pard\qc\b " & funDeclara.APLI_SLUG_AVISO008.ToUpper & " }\par "
                mensa = mensa & "{\pard\ql\b " & ("T,    " & ToUpperFirst(funDeclara.APLI_SLUG_AVISO006) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & PadFillRight(CambiaComita2(Format(TT, "0.000E-00")), NSAL) & " " & PadFillRight("m²/s", 5) & "}\par "
                mensa = mensa & "{\pard\ql\b " & ("S,    " & ToUpperFirst(funPibe.funDeclara.APLI_PIBE_ITEM_ALMACENA) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & PadFillRight(CambiaComita2(Format(SS, "0.000E-00")), NSAL) & " " & PadFillRight(".", 5) & "}\par "
                mensa = mensa & "{\pard\ql\b " & ("ECM,  " & ToUpperFirst(funDeclara.APLI_SLUG_AVISO001) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & PadFillRight(CambiaComita2(Format(ERE, "0.000E-00")), NSAL) & " " & PadFillRight(".", 5) & "}\par "

                mensa = mensa & "\uc1\pard\f0\fs17\cf0\qc \par"


            Catch ex As Exception
                mensa = ""
                GoTo FIN
            End Try


            mensa = mensa & "}"

        End If

        '   5 GUARDA DATOS EN ESAINTEPRETA

        esaInterpreta.limpiaSeries(3)
        If bSimula Or (FIJO(1) And FIJO(2)) Then
            esaInterpreta.cargaSerieCurvaSimulada(XXT, YYT)
        Else
            esaInterpreta.cargaSerieCurvaSimulada(XX, YYT)
        End If

FIN:
        Return mensa

    End Function

    ''' <summary>
    ''' Handles the exponential-recovery methods. Simulation draws BB·exp(−K·F·t/(π·RCA²)) on a
    ''' uniform grid with the stored K. Fitting regresses ln of the normalised levels on time and
    ''' turns the slope into K using FACHV for Hvorslev or FACBR otherwise. It then evaluates the
    ''' fitted line at the measured times for the RMS error and stores K, T = K·LI, FF and BB on
    ''' esaInterpreta.
    ''' </summary>
    Private Function HVORSLEV_BOUWER(ByRef eseEnsayo As clsEnsayoSlug, ByRef esaInterpreta As clsInterpretaSlug, bTabla As Boolean, bSimula As Boolean, ITEMAX As Integer, ERMIN As Single, DIFER As Single, Optional ICMAX As Single = 0.5) As String

        '   0 CONTROL DE VARIABLES
        Dim ERI As Single = 0
        Dim NLIS As Integer
        Dim mensa As String = ""
        Dim ALFA As Single
        '   0.1 CARGA Y PREPARA MATRICES DE INTERVENCION
        NLIS = 35
        Dim FAC As Single
        Dim i As Integer
        Dim YYT(NDAT) As Single   'MATRIZ QUE CONTIENE LAS COORDENADAS DE LA CURVA TEORICA 
        Dim XXT(NDAT) As Single

        '  2 (SI ES TERMINAL) PREPARA LA MATRIZ DE LA SOLUCION TEORICA Y CALCULA EL ERROR

        If bSimula Or (FIJO(1) And FIJO(2)) Then
            ' Both branches choose the shape factor the same way; FF matters only to FACHV.
            If esaInterpreta.MODO = funDeclara.metodo_interpreta.Hvorslev Then
                FAC = FACHV()
            Else
                FAC = FACBR()
            End If
            SIMHVBR(XXT, YYT, FAC)
        Else
            '   SI ES SEMINORGANICO  CALCULA EL FACTOR FAC USANDO LA MEDIDA DE TIEMPO MAS LARGA

            mensa = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
            mensa += "\uc1\pard\f0\fs17\cf0\ql \par"

            'CONVIERTE LOS DATOS DE ABSOLUTOS A ADIMENSIONALES DIVIDIENDOLOS POR H

            For i = 1 To NDAT
                YY(i) = YY(i) / H0
            Next


            If esaInterpreta.MODO = funDeclara.metodo_interpreta.Hvorslev Then
                FAC = FACHV()
            Else
                FAC = FACBR()
            End If

            ' INTHVBR returns K and also sets ALFA and the module BB. TEOHVBC reads both, so it
            ' must come after this call.
            KK = INTHVBR(FAC, ALFA)
            If TEOHVBC(YYT, ALFA) <> 0 Then
                mensa = ""
                GoTo FINHVBR
            End If

            ERI = ERRORES(YYT)

            mensa = mensa & "{\pard\ql\b " & ("F,    " & funDeclara.APLI_SLUG_AVISO002 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(FAC, "0.000E-00")) & "}\par "
            ' ALFA is the negated slope, so −ALFA shows the fitted slope of ln(level) against
            ' time.
            mensa = mensa & "{\pard\ql\b " & ("Alfa, " & funDeclara.APLI_SLUG_AVISO003 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(-ALFA, "0.000E-00")) & "}\par "
            mensa = mensa & "{\pard\ql\b " & ("B,    " & funDeclara.APLI_SLUG_AVISO004 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(BB, "0.000E-00")) & "}\par "

            mensa = mensa & "{\pard\ql\b " & ("K,    " & funDeclara.APLI_SLUG_AVISO005 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(KK, "0.000E-00")) & "}\par "
            ' Transmissivity is reported and stored as K·LI, using the screen length as the
            ' thickness.
            mensa = mensa & "{\pard\ql\b " & ("T,    " & funDeclara.APLI_SLUG_AVISO006 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(KK * LI, "0.000E-00")) & "}\par "
            mensa = mensa & "{\pard\ql\b " & (funDeclara.APLI_SLUG_AVISO001 & " (" & funPibe.funDeclara.APLI_PIBE_ITEM_ECM & ") " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(ERI, "0.000E-00")) & "  }\par "


            'GUARDA DATOS PARA IMPRIME

            esaInterpreta.nKK = KK
            esaInterpreta.nTT = KK * LI
            esaInterpreta.FF = FF
            esaInterpreta.BB = BB

            mensa = mensa & "\uc1\pard\f0\fs17\cf0\ql \par"

            mensa = mensa & "}"

        End If

        '   5 GUARDA DATOS EN ESAINTEPRETA
        esaInterpreta.limpiaSeries(3)
        If bSimula Or (FIJO(1) And FIJO(2)) Then
            esaInterpreta.cargaSerieCurvaSimulada(XXT, YYT)
        Else
            esaInterpreta.cargaSerieCurvaSimulada(XX, YYT)
        End If

FINHVBR:
        Return mensa

    End Function

    ''' <summary>
    ''' Steady-flow methods: K = QQ/(F·H0), with F from FACLEF for Lefranc or FACGIL otherwise, and
    ''' T = K·LI, both stored on esaInterpreta. No curve is computed or stored. For example, QQ =
    ''' 1e-4, F = 3 and H0 = 2 give K ≈ 1.67e-5, and with LI = 2, T ≈ 3.33e-5.
    ''' </summary>
    Private Function LEFRANQC_GILG(ByRef eseEnsayo As clsEnsayoSlug, ByRef esaInterpreta As clsInterpretaSlug, bTabla As Boolean, bSimula As Boolean, ITEMAX As Integer, ERMIN As Single, DIFER As Single, Optional ICMAX As Single = 0.5) As String
        '
        Dim FAC As Single
        Dim NLIS As Integer
        Dim mensa As String
        '   1.1 CALCULA FAC  PARA EL METODO DE LEFRANC USANDO LA MEDIDA DE TIEMPO MAS LARGA
        NLIS = 35
        mensa = ""
        If esaInterpreta.MODO = funDeclara.metodo_interpreta.Lefranc Then
            FAC = FACLEF()
        Else
            FAC = FACGIL()
        End If
        KK = QQ / (FAC * H0)
        TT = KK * LI

        mensa = "{\rtf1\ansi\ansicpg1252\deff0\deflang3082{\fonttbl{\f0\fnil\fcharset0 Courier New;}{\f1\froman\fcharset2 Symbol;}{\f2\fswiss MS Sans Serif;}}{\colortbl ;\red192\green0\blue0;\red0\green128\blue0;\red255\green0\blue0;\red0\green0\blue255;\red0\green0\blue0;\red64\green64\blue64;}"
        mensa += "\uc1\pard\f0\fs17\cf0\ql \par"

        mensa = mensa & "{\pard\ql\b " & ("Q,    " & ToUpperFirst(funHidro.funDeclara.APLI_HIDRO_ITEM_CAUDAL) & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(QQ, "0.000E-00")) & "}\par "
        mensa = mensa & "{\pard\ql\b " & ("H0,    " & funDeclara.APLI_SLUG_AVISO007 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(H0, "0.000E-00")) & "}\par "

        mensa = mensa & "{\pard\ql\b " & ("F,    " & funDeclara.APLI_SLUG_AVISO002 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(FAC, "0.000E-00")) & "}\par "

        mensa = mensa & "{\pard\ql\b " & ("K,    " & funDeclara.APLI_SLUG_AVISO005 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(KK, "0.000E-00")) & "}\par "
        mensa = mensa & "{\pard\ql\b " & ("T,    " & funDeclara.APLI_SLUG_AVISO006 & " " & StrDup(NLIS, "."c)).Substring(0, NLIS) & ": " & CambiaComita2(Format(TT, "0.000E-00")) & "}\par "

        esaInterpreta.nKK = KK
        esaInterpreta.nTT = KK * LI

        mensa = mensa & "\uc1\pard\f0\fs17\cf0\ql \par"

        mensa = mensa & "}"

        Return mensa

    End Function

    '   ALTAC

    Private Function CALCD() As Single
        '   4.1 ESTIMA VALOR APROXIMADO DE D SEGUN EXPRESIONES DE PAPADOPULOS 1973
        Dim RZ As Single
        Dim TX As Single
        Dim CDAUX As Single
        ' Damping coefficient read by SIMAC and TEORAC. It grows with TX·RCA² times a shape term
        ' and falls with LI·KK, where TX = sqrt(9.81/LE). For example, LE = 9.81, RCA = 0.05, LI =
        ' 2, REW = 0.05 and KK = 1e-3 with LIBRE False give asinh(20) ≈ 3.690 and CD ≈
        ' 0.0025·3.690/0.004 ≈ 2.31, which is overdamped.
        RZ = REW
        TX = (9.81 / LE) ^ 0.5
        If LIBRE Then
            ' LNRIRW expects log10(LI/REW), so the natural logarithm is converted by the constant
            ' on this line.
            Dim XXX As Single = Math.Log(LI / RZ) * 0.434294 'POR LOG10 DE LI/RW
            CDAUX = TX * RCA * RCA * LNRIRW(XXX) / (2 * LI * KK)
        Else

            Dim TET As Single = (1 + (LI / (2 * RZ)) ^ 2) ^ 0.5
            CDAUX = TX * RCA * RCA * Math.Log(LI / (2 * RZ) + TET) / (2 * LI * KK)

        End If

        CALCD = CDAUX
    End Function

    ''' <summary>
    ''' Single-parameter Gauss–Newton step. It raises VAR(NP) by 1 %, recomputes the curve into YYT,
    ''' restores VAR(NP), and from each point's sensitivity DL computes B = Σ DL·(YY − YYT1) / Σ
    ''' DL². B is 0 when the curve does not respond. For example, DL = (−0.2, −0.4) and residuals
    ''' (−0.02, −0.04) give B = 0.02/0.2 = 0.1.
    ''' </summary>
    Private Function COEFI(ByRef NP As Integer, ByRef VAR() As Single, XXT() As Single, ByRef YYT() As Single, YYT1() As Single, bTabla As Boolean, ByRef B As Double) As Boolean

        'FUNCION QUE CALCULA EL FACTOR BETA QUE MULTIPLICA A
        'LA DERIVADA PARCIAL DE YYT PARA CALCULAR LA JACOBIANA, CON EL FIN DE CORREGIR EL VALOR INICIAL DE LA VARIABLE NP

        'NP:     NUMERO OF THE VARIABLE
        'VAR:    ARREGLO CON LAS VARIABLES
        'YYT():   Curva de partida
        'YYT1(): Curva derivada con respecto a la variable NP
        'B:      Factor beta que se calcula

        '   0 CONTROL VARIABLES
        Dim SWP, SWPC As Double
        Dim DL As Double
        Dim i As Integer

        '************************ERROR CONTROL
        Try
            '   1 CALCULA LA DERIVADA
            VAR(NP) = VAR(NP) * 1.01
            ' After this call the caller's YYT holds the perturbed curve, and the module TT or SS
            ' keeps the perturbed value until the caller's next TEORICA.
            If TEORICA(VAR, XXT, YYT, bTabla) <> 0 Then Return False

            VAR(NP) = VAR(NP) / 1.01
            SWP = 0 '
            SWPC = 0 '

            For i = 1 To NDAT
                ' The divisor is 1 % of the restored value, matching the +1 % perturbation, so DL
                ' approximates the derivative of each point with respect to the parameter.
                DL = (YYT(i) - YYT1(i)) / (0.01 * VAR(NP))
                SWP = SWP + DL * DL
                SWPC = SWPC + DL * (YY(i) - YYT1(i))
            Next
            If SWP <> 0 Then
                B = SWPC / SWP
            Else
                B = 0
            End If
            COEFI = True

        Catch ex As Exception
            COEFI = False
        End Try

    End Function

    ''' <summary>
    ''' Same step computation as COEFI, with TEORAC as the model. The module K, LE and CD are left
    ''' at the perturbed trial until the caller's next TEORAC.
    ''' </summary>
    Private Function COEFI_AC(ByRef NP As Integer, ByRef VAR() As Single, XXT() As Single, ByRef YYT() As Single, YYT1() As Single, ByRef B As Double) As Boolean

        'FUNCION QUE CALCULA EL FACTOR BETA QUE MULTIPLICA A
        'LA DERIVADA PARCIAL DE YYT PARA CALCULAR LA JACOBIANA, CON EL FIN DE CORREGIR EL VALOR INICIAL DE LA VARIABLE NP

        'NP:     NUMERO OF THE VARIABLE
        'VAR:    ARREGLO CON LAS VARIABLES
        'YYT():   Curva de partida
        'YYT1(): Curva derivada con respecto a la variable NP
        'B:      Factor beta que se calcula

        '   0 CONTROL VARIABLES
        Dim SWP, SWPC As Double
        Dim DL As Double
        Dim i As Integer

        '************************ERROR CONTROL
        Try
            '   1 CALCULA LA DERIVADA
            VAR(NP) = VAR(NP) * 1.01
            If TEORAC(VAR, XXT, YYT) <> 0 Then Return False

            VAR(NP) = VAR(NP) / 1.01
            SWP = 0 '
            SWPC = 0 '

            For i = 1 To NDAT
                DL = (YYT(i) - YYT1(i)) / (0.01 * VAR(NP))
                SWP = SWP + DL * DL
                SWPC = SWPC + DL * (YY(i) - YYT1(i))
            Next
            If SWP <> 0 Then
                B = SWPC / SWP
            Else
                B = 0
            End If
            COEFI_AC = True

        Catch ex As Exception
            COEFI_AC = False
        End Try

    End Function

    Private Function ERRORES(YYT() As Single) As Single
        '****************************************************************************
        'CALCULA EL ERROR SIGMA = SQR(SUMA((Ti-Oi)^2)/NTI)
        '****************************************************************************
        Dim SIGMA As Single
        Dim NTI As Integer
        Dim i As Integer
        SIGMA = 0
        NTI = 0
        For i = 1 To NDAT
            SIGMA = SIGMA + (YY(i) - YYT(i)) ^ 2
            NTI = NTI + 1
        Next
        ' NTI equals NDAT here, and the fitting paths reach this point only with NDAT ≥ 2 from
        ' CargaVari. For example, residuals 0.1, −0.1 and 0 give sqrt(0.02/3) ≈ 0.082.
        SIGMA = Math.Sqrt(SIGMA / NTI)
        ERRORES = SIGMA

    End Function

    Private Function FACBR() As Single
        '     ADAPTADA DE SPITZ & MORENO 97*****
        '   DETERMINA EL FACTOR DE FORMA DE UNA MEDIDA CON UN FILTRO EMBEBIDO EN EL ACUIFERO
        '   PARA BOUWER AND RICE.
        '   SE UTILIZAN LAS APROXIMACIONES DE LAS INTEGRALES IN, IL E IV EN FUNCION DE Q=LOG10(LI/REW)
        '   SI Q<2,554422663
        '   IN=1,638445671+0,166908063*Q+0,000740459*EXP(6,17105281*Q-1,054747686*Q^2)
        '   SI Q<2,596774459
        '  IL=0,174811819+0,060059188*Q+0,007965502*EXP(2,053376868*Q-0,007790328*Q^2)
        '  SI Q<2,200426117
        ' IV=0,074711376+1,083958569*Q+0,00557352*EXP(2,929493814*Q-0,001028433*Q^2)
        ' SE DESPEJA EL FACTOR DE FORMA:

        Dim INN As Double
        Dim IL As Double
        Dim IV As Double
        Dim FAC As Single
        Dim QS As Double

        ' Each of the three integrals switches from one fitted expression to another at its own
        ' threshold on XXX, so they change branch at different LI/REW ratios.
        Dim XXX As Double = Math.Log(LI / REW) * 0.434294         'POR LOG10 DE LI/Rw
        If XXX < 2.554422663 Then
            INN = 1.638445671 + 0.166908063 * XXX + 0.000740459 * Math.Exp(6.17105281 * XXX - 1.054747686 * XXX * XXX)
        Else
            INN = (11.00393028 - 170.7752217 * Math.Exp(-1.509639982 * XXX))
        End If

        If XXX < 2.596774459 Then
            IL = 0.174811819 + 0.060059188 * XXX + 0.007965502 * Math.Exp(2.053376868 * XXX - 0.007790328 * XXX * XXX)
        Else
            IL = 4.133124586 - 93.06136936 * Math.Exp(-1.435370997 * XXX)
        End If

        If XXX < 2.200426117 Then
            IV = 0.074711376 + 1.083958569 * XXX + 0.00557352 * Math.Exp(2.929493814 * XXX - 0.001028433 * XXX * XXX)
        Else
            IV = 15.66887372 - 178.4329289 * Math.Exp(-1.322779744 * XXX)
        End If

        ' When LW equals H only the IV term enters; otherwise INN plus IL·ln((H − LW)/REW) is
        ' used. FAC is then 2π·LI/QS, the same form as FACHV's FF = 4 with QS in place of
        ' ln(LI/REW).
        If LW = H Then
            QS = 1.0# / (1.1 / Math.Log(LW / REW) + (IV) / (LI / REW))
        Else
            QS = 1.0# / (1.1 / Math.Log(LW / REW) + (INN + IL * Math.Log((H - LW) / REW)) / (LI / REW))
        End If

        FAC = 6.283186 * LI / QS
        If REJT Then FAC = FAC - 5.5F * REW
        FACBR = FAC

    End Function

    ''' <summary>
    ''' Linear in LI for screens longer than 6; shorter screens are scaled by a quadratic in LI. For
    ''' example, LI = 2 and REW = 0.05 give (2.064 + 3)·(−0.056 + 0.356 + 0.481) = 5.064·0.781 ≈
    ''' 3.955.
    ''' </summary>
    Private Function FACGIL() As Single

        '   CALCULO DEL FACTOR DE FORMA SEGUN GILG GAVARD
        Dim FAC As Single
        If LI > 6 Then
            FAC = 1.032F * LI + 60 * REW
        Else
            FAC = (1.032F * LI + 60 * REW) * (-0.014F * LI * LI + 0.178F * LI + 0.481F)
        End If
        If REJT Then FAC = FAC - 5.5F * REW
        FACGIL = FAC

    End Function

    ''' <summary>
    ''' Picks one of six formulas by FF; FF = 5 and 6 apply asinh to the stretched length raiz·LI
    ''' over 2·REW or REW. For example, FF = 4 with LI = 2 and REW = 0.05 gives 2π·2/ln 40 ≈ 3.407,
    ''' reduced by 0.275 when REJT is set.
    ''' </summary>
    Private Function FACHV() As Single

        'ESTA FUNCION CALCULA EL FACTOR FAC PARA EL METODO DE HVORSLEV
        'SE CALCULA SEGUN LA GEOMETRIA DEL MONTAJE

        Dim FAC As Single
        Dim raiz As Single

        raiz = KHKV ^ 0.5

        If FF = 1 Then FAC = 4 * REW
        If FF = 2 Then FAC = 5.5F * REW
        If FF = 3 Then FAC = (12.566372#) * REW * ((LI / (2 * REW)) + 0.25) ^ 0.5
        If FF = 4 Then FAC = (6.283186#) * LI / (Math.Log(LI / REW))
        If FF = 5 Then FAC = (6.283186#) * LI / ((Math.Log(raiz * LI / (2 * REW) + (1 + (raiz * LI / (2 * REW)) ^ 2) ^ 0.5)))
        If FF = 6 Then FAC = (6.283186#) * LI / ((Math.Log(raiz * LI / (REW) + (1 + (raiz * LI / (REW)) ^ 2) ^ 0.5)))

        If REJT Then FAC = FAC - 5.5F * REW
        FACHV = FAC

    End Function

    ''' <summary>
    ''' Computes 2π·LI/asinh(LI/(2·REW)). For example, LI = 2 and REW = 0.05 give 12.566/3.690 ≈
    ''' 3.406, close to FACHV's FF = 4 value for the same geometry.
    ''' </summary>
    Private Function FACLEF() As Single

        '   CALCULA EL FACTOR DE FORMA PARA EL METODO DE LEFRANC
        Dim FAC As Single

        FAC = (6.283186#) * LI / (Math.Log(LI / (2 * REW) + (1 + (LI / (2 * REW)) ^ 2) ^ 0.5))

        If REJT Then FAC = FAC - 5.5F * REW
        FACLEF = FAC

    End Function

    ''' <summary>
    ''' Bisection for the peak of FUNINTU between UMIN and UMAX. A forward difference at UM with a
    ''' step of 0.1 % of UM tells whether the peak lies left (negative slope) or right, and the
    ''' interval halves until half its width is at most 1e-6. It requires a single peak in the
    ''' interval and returns the last midpoint.
    ''' </summary>
    Private Function FMAXIN(UMIN As Double, UMAX As Double, ALFA As Double, BETA As Double) As Double
        ' CALCULO DEL MAXIMO DE LA FUNCION ENTRE UMIN Y UMAX
        '*******************************************************************************
        Dim UMI As Double = UMIN
        Dim UMA As Double = UMAX
        Dim EPS As Double = 0.000001
        Dim DELTA As Double = 9999
        Dim UM As Double                  'PARA ALMACENAR EL VALOR MEDIO
        Dim FM As Double                   'PARA ALMACENAR EL VALOR DE LA FUNCION EN EL PUNTO MEDIO
        Dim DERI As Double

        Do While DELTA > EPS
            DELTA = (UMA - UMI) / 2
            UM = UMI + DELTA
            FM = FUNINTU(ALFA, BETA, UM)
            Dim FP As Double
            FP = FUNINTU(ALFA, BETA, UM * 1.001)
            DERI = (FP - FM) / (0.001 * UM)
            If DERI < 0 Then UMA = UM Else UMI = UM
        Loop
        FMAXIN = UM


    End Function

    ''' <summary>
    ''' Composite Simpson rule with NMAX panels, each using both ends and the midpoint: Δ·(f0 + 4·fm
    ''' + f1)/6. The right-end value of one panel is reused as the next left end, so each panel
    ''' costs two evaluations.
    ''' </summary>
    Private Function FSIMSON(UMIN As Double, UMAX As Double, NMAX As Integer, ALFA As Double, BETA As Double) As Double

        'CALCULO DE LA INTEGRAL EN EL INTERVALO POR EL METODO DE SIMPSON

        Dim UMI As Double = UMIN
        Dim UMA As Double = UMAX
        Dim DELTU As Double = (UMA - UMI) / NMAX

        Dim FI, FM, FP As Double                'PARA ALMACENAR LOS VALORES DE LA FUNCION
        Dim SUMA As Double = 0                  'PARA ALMACENAR LOS VALORES DE LAS SUMAS
        Dim UM As Double
        Dim i As Integer
        FI = FUNINTU(ALFA, BETA, UMI)
        For i = 1 To NMAX
            UMA = UMI + DELTU
            UM = UMI + DELTU / 2
            '
            FM = FUNINTU(ALFA, BETA, UM)
            '
            FP = FUNINTU(ALFA, BETA, UMA)
            '
            SUMA = SUMA + DELTU * (FI + 4 * FM + FP) / 6
            '
            'PREPARA LA ITERACION SIGUIENTE
            UMI = UMA
            FI = FP
        Next i
        FSIMSON = SUMA

    End Function

    ''' <summary>
    ''' Integral behind Cooper's curve for given ALFA and BETA. UMIMAX brackets where the integrand
    ''' matters and FMAXIN finds its peak; Simpson then runs on [UMIN, peak], on a span of the same
    ''' width past the peak, and on the rest up to UMAX. NMAX = Int(1/BETA) with a floor of 20, so
    ''' BETA = 0.01 gives 100 panels per segment and BETA = 0.5 gives 20.
    ''' </summary>
    Private Function FUNAB(ALFA As Double, BETA As Double) As Double
        '*******************************************************************************
        'CALCULO DE LA INTEGRAL POR EL METODO DE SIMPSON EN TRES TRAMOS


        Dim UMIN As Double
        Dim UMAX As Double

        Dim SUMA As Double                 'PARA ALMACENAR LOS VALORES DE LAS SUMAS
        Dim UMID As Double
        Dim NMAX As Integer
        Dim UMI As Double
        Dim UMS As Double

        UMIMAX(ALFA, BETA, UMIN, UMAX)

        UMID = FMAXIN(UMIN, UMAX, ALFA, BETA)
        NMAX = Int(1 / BETA)

        If NMAX < 20 Then NMAX = 20

        SUMA = 0
        '*****************
        SUMA = SUMA + FSIMSON(UMIN, UMID, NMAX, ALFA, BETA)
        '*****************
        UMI = 2 * UMID - UMIN
        SUMA = SUMA + FSIMSON(UMID, UMI, NMAX, ALFA, BETA)
        '***************
        UMS = UMAX
        SUMA = SUMA + FSIMSON(UMI, UMS, NMAX, ALFA, BETA)
        '*********************************************
        FUNAB = ALFA * SUMA * 0.810569469

    End Function

    ''' <summary>
    ''' A sum of two squares, so it is never negative. J0 and J1 are computed first because the Y
    ''' routines take them as inputs.
    ''' </summary>
    Private Function FUNDU(X As Double, ALFA As Double) As Double
        '*******************************************************************************
        '   CALCULO DEL DENOMINADOR CON FUNCIONES DE BESSEL

        Dim BESJ0 As Double
        Dim BESJ1 As Double
        Dim BESY0 As Double
        Dim BESY1 As Double

        BESJ0 = FUNJ0(X)
        BESY0 = FUNY0(X, BESJ0)
        BESJ1 = FUNJ1(X)
        BESY1 = FUNY1(X, BESJ1)

        '*********************************************
        FUNDU = (X * BESJ0 - 2 * ALFA * BESJ1) ^ 2 + (X * BESY0 - 2 * ALFA * BESY1) ^ 2

    End Function

    ''' <summary>
    ''' Callers pass only positive u, bracketed by UMIMAX, since the expression divides by u and
    ''' FUNY0/FUNY1 take ln u.
    ''' </summary>
    Private Function FUNINTU(ALFA As Double, BETA As Double, U As Double) As Double
        '*******************************************************************************
        ' CALCULO DE LA FUNCION A INTEGRAR
        FUNINTU = Math.Exp(-BETA * U ^ 2 / ALFA) / (U * FUNDU(U, ALFA))

    End Function

    ''' <summary>
    ''' J0 by rational approximation. For |x| &lt; 8 it is a ratio of degree-5 polynomials in x²
    ''' (PAR rows 3 and 4). Beyond that, sqrt(2/(π|x|))·(cos θ·P − (8/|x|)·sin θ·Q), with θ = |x| −
    ''' π/4 and P, Q polynomials in (8/|x|)² from rows 1 and 2. PAR must already be filled by
    ''' PARDATA.
    ''' </summary>
    Private Function FUNJ0(X As Double) As Double

        Dim ABSX As Double         'PARA ALMACENAR EL VALOR ABSOLUTO DE X
        Dim P0 As Double
        Dim Q0 As Double
        Dim Z2 As Double
        Dim THETA As Double
        Dim IOAJ As Integer
        Dim OUT As Double

        If Math.Abs(X) < 8 Then
            '*************************
            '*************************
            Z2 = X * X

            P0 = PAR(3, 1)
            For IOAJ = 2 To 6 : P0 = P0 + Z2 ^ (IOAJ - 1) * PAR(3, IOAJ) : Next

            Q0 = PAR(4, 1)
            For IOAJ = 2 To 6 : Q0 = Q0 + Z2 ^ (IOAJ - 1) * PAR(4, IOAJ) : Next

            OUT = P0 / Q0
        Else
            '**************************
            ABSX = Math.Abs(X)
            Dim M As Double
            M = 8 / ABSX
            Z2 = M ^ 2
            THETA = ABSX - 0.785398164

            P0 = PAR(1, 1) : For IOAJ = 2 To 5 : P0 = P0 + Z2 ^ (IOAJ - 1) * PAR(1, IOAJ) : Next
            Q0 = PAR(2, 1) : For IOAJ = 2 To 5 : Q0 = Q0 + Z2 ^ (IOAJ - 1) * PAR(2, IOAJ) : Next

            OUT = (0.636619772 / ABSX) ^ 0.5 * (Math.Cos(THETA) * P0 - M * Math.Sin(THETA) * Q0)
        End If
        FUNJ0 = OUT

    End Function

    ''' <summary>
    ''' Same scheme for J1: x·P/Q from rows 9 and 10 below 8, and rows 7 and 8 with θ = |x| − 3π/4
    ''' above. The sign of x is restored at the end because J1 is odd.
    ''' </summary>
    Private Function FUNJ1(X As Double) As Double

        Dim ABSX As Double
        Dim Z2 As Double
        Dim THETA As Double
        Dim P1 As Double
        Dim Q1 As Double
        Dim IOAJ As Integer
        Dim OUT As Double

        If Math.Abs(X) < 8 Then
            '*************************
            '*************************
            Z2 = X * X
            ' FUNCION bessel(J1,X) FILAS 9 Y 10 PARA LOS RANGOS DE LAS SERIES MENOR DE 8
            P1 = PAR(9, 1)
            For IOAJ = 2 To 6 : P1 = P1 + Z2 ^ (IOAJ - 1) * PAR(9, IOAJ) : Next

            Q1 = PAR(10, 1)
            For IOAJ = 2 To 6 : Q1 = Q1 + Z2 ^ (IOAJ - 1) * PAR(10, IOAJ) : Next

            OUT = X * P1 / Q1
        Else
            '**************************
            ABSX = Math.Abs(X)
            Dim M As Double
            M = 8 / ABSX
            Z2 = M ^ 2
            THETA = ABSX - 2.356194491
            P1 = PAR(7, 1)
            For IOAJ = 2 To 5 : P1 = P1 + Z2 ^ (IOAJ - 1) * PAR(7, IOAJ) : Next

            Q1 = PAR(8, 1)
            For IOAJ = 2 To 5 : Q1 = Q1 + Z2 ^ (IOAJ - 1) * PAR(8, IOAJ) : Next

            OUT = (0.636619772 / ABSX) ^ 0.5 * (Math.Cos(THETA) * P1 - M * Math.Sin(THETA) * Q1) * Math.Sign(X)
        End If

        FUNJ1 = OUT

    End Function

    ''' <summary>
    ''' Y0 reuses the caller's J0. Below 8 it adds (2/π)·J0·ln x to the ratio from rows 5 and 6;
    ''' above, it shares rows 1 and 2 with J0 but swaps sine and cosine. It uses x directly in ln
    ''' and sqrt, so only positive x give real values, which holds for the calls made here.
    ''' </summary>
    Private Function FUNY0(X As Double, BESJ0 As Double) As Double
        Dim Z2 As Double
        Dim THETA As Double
        Dim P0 As Double
        Dim Q0 As Double
        Dim IOAJ As Integer
        Dim OUT As Double
        '   3.1 FUNCION bessel(Y0, X) FILAS 5 Y 6 PARA RANGOS MENORES DE 8

        If Math.Abs(X) < 8 Then
            '*************************
            '*************************
            Z2 = X * X

            P0 = PAR(5, 1)
            For IOAJ = 2 To 6 : P0 = P0 + Z2 ^ (IOAJ - 1) * PAR(5, IOAJ) : Next
            Q0 = PAR(6, 1)
            For IOAJ = 2 To 6 : Q0 = Q0 + Z2 ^ (IOAJ - 1) * PAR(6, IOAJ) : Next
            OUT = P0 / Q0 + 0.636619772 * BESJ0 * Math.Log(X)
        Else
            '**************************
            Dim M As Double
            M = 8 / X
            Z2 = M ^ 2
            THETA = X - 0.785398164
            P0 = PAR(1, 1)
            For IOAJ = 2 To 5 : P0 = P0 + Z2 ^ (IOAJ - 1) * PAR(1, IOAJ) : Next
            Q0 = PAR(2, 1)
            For IOAJ = 2 To 5 : Q0 = Q0 + Z2 ^ (IOAJ - 1) * PAR(2, IOAJ) : Next

            OUT = (0.636619772 / X) ^ 0.5 * (Math.Sin(THETA) * P0 - M * Math.Cos(THETA) * Q0)
        End If

        FUNY0 = OUT

    End Function

    ''' <summary>
    ''' Y1 counterpart: the ratio from rows 11 and 12 plus (2/π)·(J1·ln x − 1/x) below 8, and rows 7
    ''' and 8 with θ = x − 3π/4 above.
    ''' </summary>
    Private Function FUNY1(X As Double, BESJ1 As Double) As Double
        '*******************************************************************************
        Dim Z2 As Double                           'PARA ALMACENAR EL VALOR DE X^2
        Dim THETA As Double                        'PARA ALMACENAR EL ANGULO DE FASE
        Dim P1 As Double                           'PARA ALMACENAR LA FUNC. FUNY1P
        Dim Q1 As Double                           'PARA ALMACENAR LA FUNC. FUNY1Q
        Dim IOAJ As Integer
        Dim OUT As Double
        '   0.3 CALCULA LA FUNCION bessel1(Y1(X))
        If Math.Abs(X) < 8 Then
            '*************************
            '*************************
            Z2 = X * X

            P1 = PAR(11, 1)
            For IOAJ = 2 To 6 : P1 = P1 + Z2 ^ (IOAJ - 1) * PAR(11, IOAJ) : Next

            Q1 = PAR(12, 1)
            ' The denominator for Y1 uses seven coefficients, up to x¹², one more than the other
            ' small-argument ratios.
            For IOAJ = 2 To 7 : Q1 = Q1 + Z2 ^ (IOAJ - 1) * PAR(12, IOAJ) : Next

            OUT = X * (P1 / Q1) + 0.636619772 * (BESJ1 * Math.Log(X) - 1 / X)

        Else
            '**************************
            Dim M As Double
            M = 8 / X
            Z2 = M ^ 2
            THETA = X - 2.356194491

            P1 = PAR(7, 1)
            For IOAJ = 2 To 5 : P1 = P1 + (Z2) ^ (IOAJ - 1) * PAR(7, IOAJ) : Next

            Q1 = PAR(8, 1)
            For IOAJ = 2 To 5 : Q1 = Q1 + (Z2) ^ (IOAJ - 1) * PAR(8, IOAJ) : Next

            OUT = (0.636619772 / X) ^ 0.5 * (Math.Sin(THETA) * P1 - M * Math.Cos(THETA) * Q1)

        End If
        FUNY1 = OUT


    End Function

    ''' <summary>
    ''' Looks up Cooper's function in DCOOP. It locates the column by ALFA0 in the key row and the
    ''' row by BETA0 in the key column, interpolates log-linearly across columns to get values W1
    ''' and W2 in two rows, then interpolates between those rows in log10(BETA0). The result is
    ''' clamped to 0..1.
    ''' </summary>
    Private Function INTER(ByRef ALFA0 As Double, ByRef BETA0 As Double) As Double
        '*******************************************************************************
        ' RUTINA QUE, DADA LA FUNCION W(ALFA,BETA) EN TABLAS, HALLA LOS NODOS MAS PROXIMOS
        ' INFERIOR Y SUPERIOR PARA REALIZAR UNA INTERPOLACION LOGARITMICA ENTRE LOS VALORES
        ' DE (n,m) Y (n+1,m)
        ' BETA ES EL VALOR QUE DEFINE EL NUMERO DE FILA
        ' ALFA ES EL VALOR QUE DEFINE EL NUMERO DE COLUMNA
        Dim FIL As Integer         'PARA INDICAR LA FILA
        Dim COL As Integer         'PARA INDICAR LA COLUMNA
        Dim PX As Integer
        Dim PY As Integer
        Dim W1 As Double           'PARA APUNTAR EL VALOR INFERIOR
        Dim W2 As Double           'PARA APUNTAR EL VALOR SUPERIOR
        Dim W As Double            'PARA ALMACENAR EL VALOR A CALCULAR
        '   0.1 LOCALIZAR NODO INFERIOR EN LA COLUMNA
        COL = 0
        'MIENTRAS EN LAS COLUMNAS NO SE ENCUENTRE UN VALOR MAYOR Y NO SE SOBREPASE LA COLUMNA
        Do While DCOOP(nFilMax, COL) < ALFA0 And COL < nColMax - 1 : COL = COL + 1 : Loop
        ' PX is the first column whose key is at least ALFA0, or 20 if none is. For example, ALFA0
        ' = 1e-5 stops at column 5, whose key is exactly 1e-5.
        PX = COL
        FIL = 0
        Do While DCOOP(FIL, nColMax) < BETA0 And FIL < nFilMax - 1
            FIL = FIL + 1
        Loop
        ' PY is the first row whose key is at least BETA0, capped at 48; BETA0 = 1 gives row 24.
        PY = FIL


        ' PY = 48 means BETA0 is above the 749.894 key, and W is set to 0.
        If PY = 48 Then
            W = 0 'CORRIGE EL EFECTO DE MAXIMO VALOR W=0 (MINIMO VALOR 1/W)
        Else
            'YA TIENE LOS NODOS INFERIOR Y SUPERIOR
            '   1 RUTINA PARA LA PRIMERA COLUMNA
            If PX = 0 Then
                ' The first column has no left neighbour, so the two rows bracketing BETA0 are
                ' used directly. PY = 0 is moved to 1 so a previous row exists.
                If PY = 0 Then PY = 1
                W1 = DCOOP(PY - 1, PX)
                W2 = DCOOP(PY, PX)
            ElseIf PX = 20 Then
                ' In column 20 the value is extrapolated in log(ALFA0) from the column itself
                ' toward zero, and negative results are clipped.
                W1 = DCOOP(PY - 1, PX) - (Math.Log10(ALFA0 / DCOOP(nFilMax, PX)) / Math.Log10(DCOOP(nFilMax, PX) / DCOOP(nFilMax, PX - 1))) * (DCOOP(PY - 1, PX) - 0)
                W2 = DCOOP(PY, PX) - (Math.Log10(ALFA0 / DCOOP(nFilMax, PX)) / Math.Log10(DCOOP(nFilMax, PX) / DCOOP(nFilMax, PX - 1))) * (DCOOP(PY, PX) - 0)
                If W1 < 0 Then W1 = 0
                If W2 < 0 Then W2 = 0

            Else

                '   2 RUTINA PARA m DEL NODO SUPERIOR IGUAL A CERO
                If PY = 0 Then
                    ' Below the first row key, W comes from rows 0 and 1 here. The final row
                    ' interpolation runs only for PY > 0, so this W is kept.
                    W1 = DCOOP(PY, PX) + (Math.Log10(ALFA0 / DCOOP(nFilMax, PX)) / Math.Log10(DCOOP(nFilMax, PX) / DCOOP(nFilMax, PX - 1))) * (DCOOP(PY, PX) - DCOOP(PY, PX - 1))
                    W2 = DCOOP(PY + 1, PX) + (Math.Log10(ALFA0 / DCOOP(nFilMax, PX)) / Math.Log10(DCOOP(nFilMax, PX) / DCOOP(nFilMax, PX - 1))) * (DCOOP(PY + 1, PX) - DCOOP(PY + 1, PX - 1))
                    W = W1 - Math.Log10(DCOOP(PY, nColMax) / BETA0) / Math.Log10(DCOOP(PY + 1, nColMax) / DCOOP(PY, nColMax)) * (W2 - W1)
                Else
                    '   3 RUTINA GENERAL PARA m CUALQUIER VALOR
                    W1 = DCOOP(PY - 1, PX) + (Math.Log10(ALFA0 / DCOOP(nFilMax, PX)) / Math.Log10(DCOOP(nFilMax, PX) / DCOOP(nFilMax, PX - 1))) * (DCOOP(PY - 1, PX) - DCOOP(PY - 1, PX - 1))
                    W2 = DCOOP(PY, PX) + (Math.Log10(ALFA0 / DCOOP(nFilMax, PX)) / Math.Log10(DCOOP(nFilMax, PX) / DCOOP(nFilMax, PX - 1))) * (DCOOP(PY, PX) - DCOOP(PY, PX - 1))

                End If

            End If

            '   4 CALCULO DEL VALOR PUNTUAL

            If PY > 0 Then
                W = W1 - (Math.Log10(BETA0 / DCOOP(PY - 1, nColMax)) / Math.Log10(DCOOP(PY, nColMax) / DCOOP(PY - 1, nColMax))) * (W1 - W2)
            End If
        End If
        If W > 1 Then W = 1
        If W < 0 Then W = 0
        INTER = W

    End Function

    ''' <summary>
    ''' Least-squares line through (t, ln YY), skipping a point only when both coordinates are −9999
    ''' or less. The slope gives ALFA = −PEn, the intercept is exponentiated into the module BB, and
    ''' K = ALFA·π·RCA²/FACFOR. For example, points (0, 1) and (100, 0.5) give ALFA ≈ 0.00693 and BB
    ''' = 1, and with RCA = 0.05 and F = 3.407, K ≈ 1.6e-5. YY must be positive.
    ''' </summary>
    Private Function INTHVBR(FACFOR As Single, ByRef ALFA As Single) As Single
        '
        '   4.2 CALCULO DE LA CONDUCTIVIDAD POR REGRESION DE LAS MEDIDAS

        Dim PEn As Double
        Dim TET As Double
        Dim t1 As Integer
        Dim t2 As Double
        Dim PP As Double
        Dim SQ As Double
        ' This local SS and t1 are regression sums and a point count; the local SS shadows the
        ' module storativity field within this function.
        Dim SS As Double
        Dim TT1 As Double
        Dim SSX As Double
        Dim SSY As Double
        Dim VALFA As Double
        Dim i As Integer
        t1 = 0
        PP = 0
        SQ = 0
        SS = 0
        SSX = 0
        SSY = 0
        For i = 1 To NDAT
            If YY(i) > -9999 Or XX(i) > -9999 Then
                t1 = t1 + 1
                t2 = Math.Log(YY(i))                                  'SE CALCULA EL LOGARITMO DEL NIVEL ADIMENSIONAL
                TT1 = XX(i)
                PP = PP + TT1                                'GUARDA SUMA DE TIEMPOS
                SSX = SSX + TT1 * TT1
                SQ = SQ + t2                                 'GUARDA SUMA DE LOS LOGARITMOS NEPERIANOS
                SSY = SSY + t2 * t2
                SS = SS + TT1 * t2                           'GUARDA SUMAS DE PRODUCTOS DE Yi Por Xi
            End If
        Next
        '   4.2.2 SE CALCULA EL COEFICIENTE DE ALFA DE REGRESION
        PEn = (t1 * SS - PP * SQ) / (t1 * SSX - PP ^ 2)

        BB = (SQ - PEn * PP) / t1

        TET = (SS - PP * SQ) / (((t1 * SSX - PP * PP) * (t1 * SSY - SQ * SQ)) ^ 0.5)

        ALFA = -PEn
        BB = Math.Exp(BB)

        VALFA = ((ALFA * 3.141593 * RCA * RCA) / FACFOR)
        INTHVBR = VALFA


    End Function

    ''' <summary>
    ''' Same expression as FACBR's QS, but XXX comes from the caller (CALCD passes log10(LI/REW))
    ''' and the result is returned instead of being turned into a shape factor.
    ''' </summary>
    Private Function LNRIRW(XXX As Single) As Single
        '****************************************************************************
        'CALCULA EL LOGARITMO NEPERIANO DEL FACTOR DE FORMA 1/LN(Rw/R)
        'APROXIMACION CUANDO LOS FILTROS SE ENCUENTRAN EMBEBIDOS EN EL MEDIO TRATADO
        '****************************************************************************
        'LW   : LONGITUD POR ENCIMA DEL TUBO
        'LI   : LONGITUD DEL SENSOR
        'H    : DISTANCIA AL TERRENO NATURAL DESDE EL FONDO DEL SONDEO
        Dim INN As Double
        Dim il As Double
        Dim IV As Double
        If XXX < 2.554422663 Then
            INN = 1.638445671 + 0.166908063 * XXX + 0.000740459 * Math.Exp(6.17105281 * XXX - 1.054747686 * XXX * XXX)
        Else
            INN = (11.00393028 - 170.7752217 * Math.Exp(-1.509639982 * XXX))
        End If

        If XXX < 2.596774459 Then
            il = 0.174811819 + 0.060059188 * XXX + 0.007965502 * Math.Exp(2.053376868 * XXX - 0.007790328 * XXX * XXX)
        Else
            il = 4.133124586 - 93.06136936 * Math.Exp(-1.435370997 * XXX)
        End If

        If XXX < 2.200426117 Then
            IV = 0.074711376 + 1.083958569 * XXX + 0.00557352 * Math.Exp(2.929493814 * XXX - 0.001028433 * XXX * XXX)
        Else
            IV = 15.66887372 - 178.4329289 * Math.Exp(-1.322779744 * XXX)
        End If
        Dim RESUL As Double
        If LW = H Then
            RESUL = 1.0 / (1.1 / Math.Log(LW / REW) + (IV) / (LI / REW))
        Else
            RESUL = 1.0 / (1.1 / Math.Log(LW / REW) + (INN + il * Math.Log((H - LW) / REW)) / (LI / REW))
        End If
        LNRIRW = RESUL

    End Function

    ''' <summary>
    ''' Fills coefficient rows 1–12 of PAR, with index 0 unused, for the four Bessel routines. Rows
    ''' 1–2 and 7–8 serve the large-argument forms of J and Y; rows 3–6 and 9–12 serve the
    ''' small-argument ratios. COOPER rebuilds it on every call.
    ''' </summary>
    Private Sub PARDATA()

        '*******************************************************************************
        ' PARAMETROS DE LAS TABLAS PARA EL CALCULO DEL FACTOR DE FORMA
        'ESTAS TABLAS SON PARA LAS FUNCIONES DE BESSEL
        '**********************
        ReDim PAR(12, 7)

        PAR(1, 1) = 1
        PAR(1, 2) = -1.098628627E-03
        PAR(1, 3) = 2.734510407E-05
        PAR(1, 4) = -2.073370639E-06
        PAR(1, 5) = 2.093887211E-07

        PAR(2, 1) = -1.56249999E-02
        PAR(2, 2) = 1.430488765E-04
        PAR(2, 3) = -6.911147651E-06
        PAR(2, 4) = 7.621095161E-07
        PAR(2, 5) = -9.34945152E-08

        PAR(3, 1) = 57568490574
        PAR(3, 2) = -13362590354
        PAR(3, 3) = 651619640.7
        PAR(3, 4) = -11214424.18
        PAR(3, 5) = 77392.33017
        PAR(3, 6) = -184.9052456

        PAR(4, 1) = 57568490411
        PAR(4, 2) = 1029532985
        PAR(4, 3) = 9494680.718
        PAR(4, 4) = 59272.64853
        PAR(4, 5) = 267.8532712
        PAR(4, 6) = 1

        PAR(5, 1) = -2957821389
        PAR(5, 2) = 7062834065
        PAR(5, 3) = -512359803.6
        PAR(5, 4) = 10879881.29
        PAR(5, 5) = -86327.92757
        PAR(5, 6) = 228.4622733

        PAR(6, 1) = 40046544269
        PAR(6, 2) = 745249964.8
        PAR(6, 3) = 7189466.438
        PAR(6, 4) = 47447.2647
        PAR(6, 5) = 226.1030244
        PAR(6, 6) = 1


        PAR(7, 1) = 1
        PAR(7, 2) = 1.83105E-03
        PAR(7, 3) = -3.516396496E-05
        PAR(7, 4) = 2.457520174E-06
        PAR(7, 5) = -2.40337019E-07

        PAR(8, 1) = 4.687499995E-02
        PAR(8, 2) = -2.002690873E-04
        PAR(8, 3) = 8.449199096E-06
        PAR(8, 4) = -8.8228987E-07
        PAR(8, 5) = 1.05787412E-07


        PAR(9, 1) = 72362614232
        PAR(9, 2) = -7895059235
        PAR(9, 3) = 242396853.1
        PAR(9, 4) = -2972611.439
        PAR(9, 5) = 15704.4826
        PAR(9, 6) = -30.16036606

        PAR(10, 1) = 144725228442
        PAR(10, 2) = 2300535178
        PAR(10, 3) = 18583304.74
        PAR(10, 4) = 99447.43394
        PAR(10, 5) = 376.9991397
        PAR(10, 6) = 1

        PAR(11, 1) = -4900604943000
        PAR(11, 2) = 1275274390000
        PAR(11, 3) = -51534381390
        PAR(11, 4) = 734926455.1
        PAR(11, 5) = -4237922.726
        PAR(11, 6) = 8511.937935

        PAR(12, 1) = 2.49958057E+13
        PAR(12, 2) = 4.244419664E+11
        PAR(12, 3) = 3733650367
        PAR(12, 4) = 22459040.02
        PAR(12, 5) = 102042.605
        PAR(12, 6) = 354.9632885
        PAR(12, 7) = 1

    End Sub

    ''' <summary>
    ''' Simulates the normalised oscillating response at NDAT equally spaced times from 0 to TMAX;
    ''' TMAX = 60 and NDAT = 50 give a step of 60/49 ≈ 1.22. It reads CD and LE from the module
    ''' fields, so both must be set first.
    ''' </summary>
    Private Sub SIMAC(ByRef XXT() As Single, ByRef YYT() As Single)

        '********************************************************************************************
        '   1 CALCULA UNA CURVA NUMERICA ENTRE 0 Y TMAX
        Dim NPAS As Double = TMAX / (NDAT - 1)
        Dim HI As Integer
        For HI = 1 To NDAT
            XXT(HI) = NPAS * (HI - 1)   'LOS VALORES DE T DE LA CURVA NUMERICA
        Next
        'CALCULAR COEFICIENTE DE AMORTIGUAMIENTO

        Dim RAIZ As Double
        Dim T As Double
        Dim R1 As Double
        Dim R2 As Double
        Dim fau As Double
        ' The absolute value lets one expression serve both cases: sqrt(1 − CD²/4) is the
        ' oscillation frequency when CD < 2, and sqrt(CD²/4 − 1) builds the real roots R1 and R2
        ' when CD > 2.
        RAIZ = (Math.Abs(1 - (CD / 2) ^ 2)) ^ 0.5

        For HI = 1 To NDAT
            ' Time is made dimensionless with sqrt(9.807/LE), and each branch equals 1 at T = 0.
            T = XXT(HI) * (9.807 / LE) ^ 0.5

            ' Only CD exactly 2 takes the critical form. With CD = 2.31 from the CALCD example,
            ' RAIZ ≈ 0.574, R1 ≈ −1.73 and R2 ≈ −0.58, and the curve decays without oscillating.
            If CD < 2 Then
                fau = Math.Exp(-CD * T / 2) * (Math.Cos(RAIZ * T) + CD * Math.Sin(RAIZ * T) / (2 * RAIZ))
            ElseIf CD = 2 Then
                fau = Math.Exp(-T) * (1 + T)
            Else
                R1 = (-CD / 2) - RAIZ
                R2 = (-CD / 2) + RAIZ
                fau = (R1 * Math.Exp(R2 * T) - R2 * Math.Exp(R1 * T)) / (R1 - R2)
            End If

            YYT(HI) = fau
        Next

    End Sub

    ''' <summary>
    ''' Cooper curve on a logarithmic time grid: XXT(1) = 0.001, XXT(2) = 1, and XXT(k) =
    ''' 10^(k·log10(TMAX)/NDAT) from k = 3, so the last point is TMAX. For example, TMAX = 25000 and
    ''' NDAT = 50 give a log step of 0.08796 and XXT(3) ≈ 1.84. A non-positive BETA yields 1.
    ''' </summary>
    Private Sub SIMUL(bTabla As Boolean, ByRef XXT() As Single, ByRef YYT() As Single)

        '********************************************************************************************
        '   1 CALCULA UNA CURVA NUMERICA ENTRE 0 Y TMAX CON PASO LOGARITMICO
        Dim fau As Double
        Dim BETA As Double
        Dim ALFA As Double
        Dim HI As Integer
        Dim NTXB As Double = Math.Log10(TMAX) / (NDAT)

        '   1.1 CONSTRUYE XXT (MATRIZ DE LOS TIEMPOS DE CALCULO) 
        '   ASIGNA NDATOS EN FUNCION DEL PASO NTXB

        XXT(1) = 0.001
        XXT(2) = 1
        For HI = 3 To NDAT
            XXT(HI) = 10 ^ (NTXB * (HI))
        Next
        ' 2 CALCULA ALFA Y BETA Y EL VALOR DE LA FUNCION

        ALFA = (REW * REW * (SS / ((RCA * RCA))))

        For HI = 1 To NDAT
            BETA = (TT * (XXT(HI) / ((RCA * RCA))))
            If BETA > 0 Then
                If bTabla = False Then
                    fau = FUNAB(ALFA, BETA)
                Else
                    fau = INTER(ALFA, BETA)
                End If
            Else
                fau = 1
            End If
            YYT(HI) = fau

        Next

    End Sub

    Private Sub SIMHVBR(ByRef XXT() As Single, ByRef YYT() As Single, FACFOR As Single)
        '
        '   2.1 CALCULA LAS CURVAS PARA HVORSLEV Y BOUWER 
        '               YY=B*EXP(-K*F*x/(PI*RC^2))
        '   2.2 INTRODUCE PUNTOS COMO SI FUESE UNA MEDIDA

        '********************************************************************************************

        Dim NPAS As Double = TMAX / (NDAT - 1)
        Dim NPE As Double
        Dim BHH As Single
        Dim HE As Integer
        For HE = 1 To NDAT
            XXT(HE) = NPAS * (HE - 1)   'LOS VALORES DE T DE LA CURVA NUMERICA
        Next
        'valor del exponente de la exponencial
        NPE = KK * (FACFOR / (3.141593 * RCA * RCA))
        BHH = Math.Log(BB)
        For HE = 1 To NDAT
            YYT(HE) = Math.Exp(-NPE * XXT(HE) + BHH)
        Next

    End Sub

    ''' <summary>
    ''' Model function for the high-conductivity fit. It copies the trial K and LE into the module,
    ''' recomputes CD with CALCD, and evaluates the same response as SIMAC at the given times. It
    ''' returns 0 on success or 666 after an exception; callers only test for a nonzero result.
    ''' </summary>
    Private Function TEORAC(ByRef VAR() As Single, XXT() As Single, ByRef YYT() As Single) As Integer
        '********************************************************************************************
        '   0 CONTROL VARIABLES
        '   FUNCION TEORICA PARA EL METODO DE ALTA CONDUCTIVIDAD
        '   KK = VAR(1)
        '   LE = VAR(2)
        Dim RAIZ As Double
        Dim T As Double
        Dim R1 As Double
        Dim R2 As Double
        Dim fau As Double
        Dim HI As Integer

        Try


            KK = VAR(1)
            LE = VAR(2)
            '   4.1 ESTIMA VALOR APROXIMADO DE D SEGUN EXPRESIONES DE PAPADOPULOS 1973
            CD = CALCD()
            '********************************************************************************************
            '   3 CALCULA UNA CURVA NUMERICA EN LOS TIEMPOS DE XXT
            RAIZ = (Math.Abs(1 - (CD / 2) ^ 2)) ^ 0.5
            For HI = 1 To NDAT
                T = XXT(HI) * (9.807 / LE) ^ 0.5

                If CD < 2 Then
                    fau = Math.Exp(-CD * T / 2) * (Math.Cos(RAIZ * T) + CD * Math.Sin(RAIZ * T) / (2 * RAIZ))
                ElseIf CD = 2 Then
                    fau = Math.Exp(-T) * (1 + T)
                Else
                    R1 = (-CD / 2) - RAIZ
                    R2 = (-CD / 2) + RAIZ
                    fau = (R1 * Math.Exp(R2 * T) - R2 * Math.Exp(R1 * T)) / (R1 - R2)
                End If
                YYT(HI) = fau
            Next
        Catch ex As Exception
            System.Diagnostics.Debugger.Break()
            Return 666
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Model function for the Cooper fit. It sets TT and SS from VAR and evaluates FUNAB or INTER
    ''' at each given time, as SIMUL does. It returns 0, or 666 after an exception.
    ''' </summary>
    Private Function TEORICA(ByRef VAR() As Single, XXT() As Single, ByRef YYT() As Single, bTabla As Boolean) As Integer
        '********************************************************************************************
        '   0 CONTROL VARIABLES
        Dim ALFA As Double
        Dim BETA As Double
        Dim fau As Double
        Dim HI As Integer
        Try

            TT = VAR(1)
            SS = VAR(2)

            ALFA = REW * REW * (SS / (RCA * RCA))

            For HI = 1 To NDAT
                BETA = TT * (XXT(HI) / (RCA * RCA))
                If BETA > 0 Then
                    If bTabla = False Then
                        fau = FUNAB(ALFA, BETA)
                    Else
                        fau = INTER(ALFA, BETA)
                    End If

                Else
                    fau = 1
                End If
                YYT(HI) = fau
            Next
        Catch ex As Exception
            System.Diagnostics.Debugger.Break()
            Return 666
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Evaluates BB·exp(−ALFA·t) at the measured times XX, leaving YYT unchanged where XX is −9999
    ''' or less. It uses the BB set by INTHVBR, so it must run after that call.
    ''' </summary>
    Private Function TEOHVBC(ByRef YYT() As Single, ALFA As Single) As Integer
        '********************************************************************************************

        Dim BL As Double
        Dim HE As Integer

        Try

            BL = Math.Log(BB)
            For HE = 1 To NDAT
                If XX(HE) > -9999 Then YYT(HE) = Math.Exp(-ALFA * XX(HE) + BL)
            Next
        Catch ex As Exception
            System.Diagnostics.Debugger.Break()
            Return 666
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Brackets the integration range of FUNINTU. From 1e-11 it grows u by 10 % until the integrand
    ''' reaches 1e-6; from 1000 it shrinks u by 10 % until the integrand reaches 1e-5. The 1.21
    ''' factors undo the extra step taken after the crossing, leaving UMIN one step below the lower
    ''' crossing and UMAX one step above the upper one.
    ''' </summary>
    Private Sub UMIMAX(ALFA As Double, BETA As Double, ByRef UMIN As Double, ByRef UMAX As Double)

        'CALCULO DEL INTERVALO DE INTEGRACION
        Dim EPS As Double = 0.000001
        UMIN = 0.00000000001
        UMAX = 1000
        Dim FU0 As Double = 0.0000000001
        Dim UU As Double = UMIN
        Do While EPS > FU0
            FU0 = FUNINTU(ALFA, BETA, UU)
            UU = UU * 1.1
        Loop

        UMIN = UU / 1.21

        EPS = 0.00001
        FU0 = 0.0000000001
        UU = UMAX
        Do While EPS > FU0
            FU0 = FUNINTU(ALFA, BETA, UU)
            UU = UU / 1.1
        Loop

        UMAX = UU * 1.21

    End Sub
#End Region
    '*******************************************************************************
    'FIN DE LAS RUTINAS DE CALCULO
    '*******************************************************************************

End Module
