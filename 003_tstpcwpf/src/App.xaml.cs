namespace tstpcwpf
{
    public partial class Application : System.Windows.Application
    {
    }
}
