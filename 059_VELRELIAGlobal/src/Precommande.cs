/*
 * Precommande holds an amount, an isReservManuel flag and an article list that callers fill
 * through AddArticle. PrecommandeAjout adds badge, nom, prenom, reservPour and usage fields.
 * PrecommandeMaj adds only a precommandeID.
 */
using System.Collections.Generic;

namespace VELRELIA.Global
{
    public abstract class Precommande
    {
        public double montant;
        public bool isReservManuel;
        public List<Article> articles;

        protected Precommande(double _montant, bool _isReservManuel)
        {
            montant = _montant;
            isReservManuel = _isReservManuel;
            // The list starts empty here, so AddArticle can be called right after construction.
            articles = new List<Article>();
        }

        public void AddArticle(Article article)
        {
            // List.Add does no duplicate check, so adding the same article twice stores it twice.
            articles.Add(article);
        }
    } // Class Precommande

    public class PrecommandeAjout : Precommande
    {
        public int badge;
        public string nom;
        public string prenom;
        public string reservPour;
        public short usage;

        public PrecommandeAjout(int _badge, string _nom, string _prenom, string _reservPour, short _usage, double _montant, bool _isReservManuel) : base(_montant, _isReservManuel)
        {
            badge = _badge;
            nom = _nom;
            prenom = _prenom;
            reservPour = _reservPour;
            usage = _usage;
        }
    } // Class PrecommandeAjout

    public class PrecommandeMaj : Precommande
    {
        public int precommandeID;

        public PrecommandeMaj(int _precommandeID, double _montant, bool _isReservManuel) : base(_montant, _isReservManuel)
        {
            precommandeID = _precommandeID;
        }
    } // Class PrecommandeMaj
}
