// Stand-in (skeleton): the maker's file engine ActiveX control.
namespace AxFTEN3Lib
{
    public class AxFTEN3 : System.Windows.Forms.Control
    {
        public string quellPfad { get; set; }
        public string zielPfad { get; set; }
        public string appPfad { get; set; }
        public int random1 { get; set; }
        public int random2 { get; set; }
        public int retVal { get; set; }
        public void enc(int mode) { }
        public void dec(int mode) { }
        public void shredd() { }
    }
}
