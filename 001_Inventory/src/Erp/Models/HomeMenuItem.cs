
/*
 * Menu entries pair a Title with a MenuItemType, whose implicit values 0 to 5 follow declaration
 * order.
 */
namespace Erp.Models
{
    public enum MenuItemType
    {
        Cuestionario,
        Cambiar_idioma,
        Sincronizar,
        Inicio,
        Tareas,
        Incidencias,
    }
    public class HomeMenuItem
    {
        public MenuItemType Id { get; set; }

        public string Title { get; set; }
    }
}
