/*
 * Constructors for three partial result classes whose properties are declared in Results.cs. Two
 * of them copy fields one by one from a source object. DocumentEntityWithResult only keeps the
 * documento it is given. A parameterless constructor is kept next to each copying one, so the
 * classes can still be built empty and filled through their setters.
 */
using ERP.Entities;

namespace ERP.Entities.Results.Document
{
    public partial class DocumentEntityWithResult
    {
        public DocumentEntityWithResult()
        {
        }

        public DocumentEntityWithResult(documento documento)
        {
            // Stores the reference as given, so the result and the caller share one documento
            // object; a null argument is stored as null.
            Documento = documento;
        }
    }
}

namespace ERP.Entities.Results.Article
{
    public partial class ArtOpcionesValorTipoAtributoResult
    {
        public ArtOpcionesValorTipoAtributoResult()
        {
        }

        public ArtOpcionesValorTipoAtributoResult(artopcionesvalortipoatributo opcion)
        {
            // Reads go straight through the argument, so a null opcion throws
            // NullReferenceException here before any field is set.
            id = opcion.id;
            atributoID = opcion.atributoID;
            tipoatributoID = opcion.tipoatributoID;
            valorID = opcion.valorID;
        }
    }

    public partial class ArtValorAtributoArticuloMaestroResult
    {
        public ArtValorAtributoArticuloMaestroResult()
        {
        }

        public ArtValorAtributoArticuloMaestroResult(artvaloratributoarticulomaestro valor)
        {
            id = valor.id;
            articulobasemaestroID = valor.articulobasemaestroID;
            atributoID = valor.atributoID;
            valorID = valor.valorID;
            // The null-conditional chain leaves valortexto null when artvalor or its artvalortexto
            // is null, instead of throwing.
            valortexto = valor.artvalor?.artvalortexto?.valortexto;
        }
    }
}
