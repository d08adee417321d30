using System;
using System.Collections.Generic;
using System.Text;
using Microsoft.VisualBasic.CompilerServices;
using vDatos = funGene.funDeclara.vDatos;

namespace funSuiteCH
{
    [StandardModule()]
    public sealed class funCalculos
    {
        /// <summary>
        /// Characteristic curve of a pumped well from its steps: drawdown s = A·Q + B·Q^N, where
        /// each item holds the flow Q in nDesde and the drawdown s in nHasta. A and B are fitted by
        /// least squares. With bFijaN the N given is kept; otherwise N is searched in 0.01..10
        /// (steps of 0.01) for the smallest squared error. Returns a note with the fit and each
        /// step's error, or "" when there are too few usable steps (two for a fixed N, three
        /// otherwise) or no fit could be made; A, B and N are then left unchanged.
        /// </summary>
        public static string curvaCaract(bool bFijaN, List<vDatos> aCauDes, ref float nAA, ref float nBB, ref float nNN)
        {
            var aQ = new List<double>();
            var aS = new List<double>();
            foreach (vDatos oDato in aCauDes)
            {
                if (oDato.nHasta.HasValue && oDato.nDesde > 0)
                {
                    aQ.Add(oDato.nDesde);
                    aS.Add(oDato.nHasta.Value);
                }
            }
            if (aQ.Count < (bFijaN ? 2 : 3)) return "";

            double nA = 0, nB = 0, nN = nNN, nError = double.MaxValue;
            if (bFijaN)
            {
                if (!ajusta(aQ, aS, nN, out nA, out nB, out nError)) return "";
            }
            else
            {
                bool bHay = false;
                for (int k = 1; k <= 1000; k++)
                {
                    double a, b, e;
                    if (ajusta(aQ, aS, k / 100.0, out a, out b, out e) && e < nError)
                    {
                        nA = a; nB = b; nN = k / 100.0; nError = e; bHay = true;
                    }
                }
                if (!bHay) return "";
            }
            nAA = (float)nA;
            nBB = (float)nB;
            nNN = (float)nN;

            var sNota = new StringBuilder();
            sNota.AppendLine("s = A·Q + B·Q^N");
            sNota.AppendLine("A = " + nA.ToString("G5"));
            sNota.AppendLine("B = " + nB.ToString("G5"));
            sNota.AppendLine("N = " + nN.ToString("G5") + (bFijaN ? " (fijo)" : ""));
            sNota.AppendLine();
            sNota.AppendLine("Q\ts medida\ts calculada\terror");
            for (int i = 0; i < aQ.Count; i++)
            {
                double sCal = nA * aQ[i] + nB * Math.Pow(aQ[i], nN);
                sNota.AppendLine(aQ[i].ToString("G5") + "\t" + aS[i].ToString("G5") + "\t" + sCal.ToString("G5") + "\t" + (aS[i] - sCal).ToString("G3"));
            }
            sNota.AppendLine();
            sNota.AppendLine("Error cuadrático medio = " + Math.Sqrt(nError / aQ.Count).ToString("G4"));
            return sNota.ToString();
        }

        /// <summary>
        /// Least squares of s = a·Q + b·Q^n for a given n (normal equations of two unknowns).
        /// False when they are singular, as for n = 1 where both terms are the same.
        /// </summary>
        static bool ajusta(List<double> aQ, List<double> aS, double n, out double a, out double b, out double nError)
        {
            double s11 = 0, s12 = 0, s22 = 0, t1 = 0, t2 = 0;
            for (int i = 0; i < aQ.Count; i++)
            {
                double x1 = aQ[i], x2 = Math.Pow(aQ[i], n);
                s11 += x1 * x1; s12 += x1 * x2; s22 += x2 * x2;
                t1 += x1 * aS[i]; t2 += x2 * aS[i];
            }
            double det = s11 * s22 - s12 * s12;
            a = b = 0; nError = double.MaxValue;
            if (Math.Abs(det) <= 1e-9 * s11 * s22) return false;
            a = (t1 * s22 - t2 * s12) / det;
            b = (s11 * t2 - s12 * t1) / det;
            nError = 0;
            for (int i = 0; i < aQ.Count; i++)
            {
                double r = aS[i] - (a * aQ[i] + b * Math.Pow(aQ[i], n));
                nError += r * r;
            }
            return true;
        }
    }
}
