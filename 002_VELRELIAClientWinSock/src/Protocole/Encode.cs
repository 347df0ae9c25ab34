using System.Text;

namespace VELRELIA.Protocole
{
    /// <summary>
    /// Codage des trames en octets, le même des deux côtés de la liaison.
    /// </summary>
    public static class Encode
    {
        private static readonly Encoding Codage = new UTF8Encoding(false);

        public static byte[] GetBytes(string _Texte)
        {
            return Codage.GetBytes(_Texte ?? "");
        }

        public static string GetString(byte[] _Octets, int _Index, int _Nombre)
        {
            return Codage.GetString(_Octets, _Index, _Nombre);
        }
    }
}
