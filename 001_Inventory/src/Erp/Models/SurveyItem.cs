namespace Erp.Models
{
    using MvvmHelpers;
    using System.Collections.Generic;

    public class SurveyItem : ObservableObject
    {
        public Question Q { get; set; }// PREGUNTA CON FORMATO
        public AnswerOption[] AO { get; set; }// ARRAY CON LAS POSIBLES OPCIONES O BBDD CON LA TABLA CuestionarioPreguntasTest
        private Answer answer;
        public Answer A { get => answer; set => SetProperty(ref answer, value); }// RESPUESTA FINAL QUE SE ALMACENA EN TRAZABILIDAD
        /// <summary>
        /// Q and A must be set before SelectedItem is assigned, because the setter dereferences
        /// both. For question types 3 and 7, the key becomes A.IdCuestionarioPreguntasTest; the
        /// value becomes the answer only for the question types answered by a choice (3, 5, 7, 8).
        /// </summary>
        private KeyValuePair<int, string> selectedItem; public KeyValuePair<int, string> SelectedItem { get => selectedItem; set { SetProperty(ref selectedItem, value); if (Q.IdTipoPregunta == 3 || Q.IdTipoPregunta == 7) A.IdCuestionarioPreguntasTest = selectedItem.Key; if (Q.IdTipoPregunta == 3 || Q.IdTipoPregunta == 5 || Q.IdTipoPregunta == 7 || Q.IdTipoPregunta == 8) A.Respuesta = selectedItem.Value; } }
    }
}
