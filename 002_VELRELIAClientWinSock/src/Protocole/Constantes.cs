namespace VELRELIA.Protocole.Constantes
{
    /// <summary>
    /// Les caractères qui délimitent une trame : début, séparateur des champs, séparateur des
    /// éléments d'une liste (répertoires, fichiers, ...) et fin.
    /// </summary>
    public static class Separateurs
    {
        public const char DEBUT_TRAME = (char)2;
        public const char CHAMP = (char)31;
        public const char ELEMENT = (char)30;
        public const char SOUS_ELEMENT = (char)29;
        public const char FIN_TRAME = (char)3;
    }
}
