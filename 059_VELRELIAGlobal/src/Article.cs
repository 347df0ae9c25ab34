/*
 * Article records an item id and quantity, and its constructor sets codeArticle, formuleId,
 * formuleCode and isOffert to empty, zero or false. ArticleFormule goes through that constructor
 * and then sets only formuleId.
 */
namespace VELRELIA.Global
{
    public class Article
    {
        public int id;
        public string codeArticle;
        public int formuleId;
        public string formuleCode;
        public int quantite;
        public bool isOffert;

        public Article(int _id, int _quantite)
        {
            id = _id;
            codeArticle = "";
            formuleId = 0;
            formuleCode = "";
            quantite = _quantite;
            isOffert = false;
        }
    }

    public class ArticleFormule : Article
    {
        public ArticleFormule(int _id, int _formuleId, int _quantite) : base(_id, _quantite)
        {
            // formuleCode stays empty here, because the base constructor cleared it.
            formuleId = _formuleId;
        }
    }
}
