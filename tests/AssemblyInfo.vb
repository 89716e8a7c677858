' Les fenêtres Windows Forms et l'instance par défaut de la fenêtre principale (My.Forms) sont liées au fil d'exécution :
' les tests s'exécutent l'un après l'autre.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
