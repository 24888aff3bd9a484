' WinForms state (My.Forms, the main form's fields) is shared, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
