namespace Erp.Models
{
    // Task states (UserTask.IdEstado) in which a task is closed for changes; numbered as the other
    // view models' IsTaskFinished checks (UserTaskDetailsViewModel, UTEquipmentsViewModel) test them.
    public enum EstadosTarea
    {
        EJECUTANDO = 4,
        PENDIENTE = 5,
        SUSPENDIDA = 12,
        RECHAZADA = 13
    }
}
