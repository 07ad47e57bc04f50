// Stand-in (skeleton): the maker's binary engine ActiveX control.
namespace AxBinEngine31vc7Lib
{
    public class AxBinEngine31vc7 : System.Windows.Forms.Control
    {
        public int edsmode { get; set; }
        public string quelle { get; set; }
        public string ziel { get; set; }
        public string passwort { get; set; }
        public int rand1 { get; set; }
        public int rand2 { get; set; }
        public int passcs { get; set; }
        public string datei { get; set; }
        public int fehler { get; set; }
        public void AboutBox() { }
    }
}
