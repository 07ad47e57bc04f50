// Stand-in (skeleton): the maker's text engine ActiveX control. Behaviour: ../shared/ENGINES.md.
namespace AxASCengineVC26Lib
{
    public class AxASCengineVC26 : System.Windows.Forms.Control
    {
        public string aSCsrc { get; set; }
        public string aSCdest { get; set; }
        public int eDmode { get; set; }
        public int fehler { get; set; }
        public int seed1 { get; set; }
        public int seed2 { get; set; }
        public int cultureInHtm6Hta6 { get; set; }
        public void AboutBox() { }
    }
}
