/*
 * Checks the well characteristic-curve fit against steps built from known curves, and the colour
 * table loaded by cargaVariables. Escalones turns a drawdown formula into step items, which
 * curvaCaract fits either by searching N or with N fixed; one case drops a step to fall below the
 * minimum count.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using Xunit;
using vDatos = funGene.funDeclara.vDatos;

namespace funSuiteCH.Tests
{
    public class funSuiteCHTests
    {
        static List<vDatos> Escalones(Func<double, double> s, params float[] aQ)
        {
            var l = new List<vDatos>();
            // Drawdowns are stored as float, so the fitted values match only to a few decimals.
            foreach (float q in aQ) l.Add(new vDatos { nDesde = q, nHasta = (float)s(q) });
            return l;
        }

        [Fact]
        public void CurvaCaract_BuscaN()
        {
            var d = Escalones(q => 0.5 * q + 0.02 * q * q, 2, 4, 6, 8, 10);
            float a = 0, b = 0, n = 0;
            string nota = funCalculos.curvaCaract(false, d, ref a, ref b, ref n);
            Assert.NotEqual("", nota);
            // The exact quadratic lies on the search grid at k = 200, so N comes out as 2.
            Assert.Equal(2.0, n, 2);
            Assert.Equal(0.5, a, 3);
            Assert.Equal(0.02, b, 3);
        }

        [Fact]
        public void CurvaCaract_NFijo()
        {
            var d = Escalones(q => 0.3 * q + 0.1 * Math.Pow(q, 2.5), 1, 2, 3);
            float a = 0, b = 0, n = 2.5f;
            Assert.NotEqual("", funCalculos.curvaCaract(true, d, ref a, ref b, ref n));
            Assert.Equal(2.5f, n);
            Assert.Equal(0.3, a, 3);
            Assert.Equal(0.1, b, 3);
        }

        [Fact]
        public void CurvaCaract_PocosEscalonesNoCambia()
        {
            var d = Escalones(q => q, 2, 4);
            // This step has no drawdown and is skipped, leaving two usable steps where the search
            // needs three, so A, B and N stay as given.
            d.Add(new vDatos { nDesde = 6 });
            float a = 1, b = 2, n = 3;
            Assert.Equal("", funCalculos.curvaCaract(false, d, ref a, ref b, ref n));
            Assert.Equal(new[] { 1f, 2f, 3f }, new[] { a, b, n });
        }

        [Fact]
        public void CargaVariables_ColoresOle()
        {
            funDeclara.cargaVariables();
            Assert.True(funDeclara.EstoyIniciada);
            Assert.Equal(64, funDeclara.aMisColores.Length);
            Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), funDeclara.aMisColores[17].ToArgb());
            Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), funDeclara.aMisColores[22].ToArgb());
        }
    }
}
